using System.Collections.Specialized;
using System.Xml;

namespace AlreLor.ApplicationBuildingBlocks.Configuration
{
    /// <summary>
    /// Reads and writes the &lt;appSettings&gt; of one config file (its &lt;add key value&gt;
    /// entries). The rest of the file is left as it is.
    /// </summary>
    public class ConfigurationMenager
    {
        private readonly string m_FileName;
        private readonly NameValueCollection m_AppSettings = new NameValueCollection();

        public ConfigurationMenager(string fileName)
        {
            m_FileName = fileName;
        }

        public NameValueCollection AppSettings
        {
            get { return m_AppSettings; }
        }

        public void LoadAppSettings()
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(m_FileName);
            m_AppSettings.Clear();
            foreach (XmlElement add in doc.SelectNodes("/configuration/appSettings/add"))
                m_AppSettings.Set(add.GetAttribute("key"), add.GetAttribute("value"));
        }

        /// <summary>
        /// Writes every setting back: an existing &lt;add&gt; gets the new value, a new key gets a
        /// new &lt;add&gt;, and an &lt;appSettings&gt; section is made when the file has none.
        /// </summary>
        public void SaveAppSettings()
        {
            XmlDocument doc = new XmlDocument();
            doc.PreserveWhitespace = true;
            doc.Load(m_FileName);
            XmlElement section = (XmlElement)doc.SelectSingleNode("/configuration/appSettings");
            if (section == null)
                section = (XmlElement)doc.DocumentElement.AppendChild(doc.CreateElement("appSettings"));
            foreach (string key in m_AppSettings.AllKeys)
            {
                XmlElement add = null;
                foreach (XmlElement e in section.SelectNodes("add"))
                    if (e.GetAttribute("key") == key)
                        add = e;
                if (add == null)
                {
                    add = (XmlElement)section.AppendChild(doc.CreateElement("add"));
                    add.SetAttribute("key", key);
                }
                add.SetAttribute("value", m_AppSettings.Get(key));
            }
            doc.Save(m_FileName);
        }
    }
}
