// Stands in for Infragistics' Windows Forms controls: the store behind appearances and grid
// layouts. Each object keeps only the values set on it; nested objects (an override, an
// appearance, a column) are kept the same way, so Reset, CopyFrom, Save and Load work on all.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Xml;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win
{
    internal interface ISettingsHost
    {
        Settings S { get; }
    }

    internal sealed class Settings
    {
        internal readonly Dictionary<string, object> Values = new Dictionary<string, object>();
        readonly PropertyCategories? category;
        internal Func<string, PropertyCategories> CategoryOf;
        internal Settings Owner;
        internal event Action Changed;

        /// <summary>A null category takes the owner's.</summary>
        internal Settings(PropertyCategories? category)
        {
            this.category = category;
        }

        internal PropertyCategories Category => category ?? Owner?.Category ?? PropertyCategories.General;

        internal T Get<T>(T def = default, [CallerMemberName] string name = null)
        {
            return Values.TryGetValue(name, out object v) ? (T)v : def;
        }

        internal void Set(object value, [CallerMemberName] string name = null)
        {
            if (value is ISettingsHost h && h.S.Owner == null) h.S.Owner = this;
            Values[name] = value;
            OnChanged();
        }

        internal T Part<T>([CallerMemberName] string name = null) where T : ISettingsHost
        {
            if (!Values.TryGetValue(name, out object v))
            {
                v = Activator.CreateInstance(typeof(T), true);
                ((ISettingsHost)v).S.Owner = this;
                Values[name] = v;
            }
            return (T)v;
        }

        internal void OnChanged()
        {
            Changed?.Invoke();
            Owner?.OnChanged();
        }

        internal void Reset()
        {
            Values.Clear();
            OnChanged();
        }

        PropertyCategories CategoryFor(string name) => CategoryOf?.Invoke(name) ?? Category;

        /// <summary>Takes over src's values in the given categories, nested objects included.</summary>
        internal void CopyFrom(Settings src, PropertyCategories cats)
        {
            CopyValues(src, cats);
            OnChanged();
        }

        void CopyValues(Settings src, PropertyCategories cats)
        {
            foreach (string name in Values.Keys.Union(src.Values.Keys).ToList())
            {
                src.Values.TryGetValue(name, out object s);
                Values.TryGetValue(name, out object d);
                if (s is ISettingsHost || d is ISettingsHost)
                {
                    if (!(d is ISettingsHost dh))
                    {
                        dh = (ISettingsHost)Activator.CreateInstance(s.GetType(), true);
                        dh.S.Owner = this;
                        Values[name] = dh;
                    }
                    dh.S.CopyValues(s is ISettingsHost sh ? sh.S : new Settings(null), cats);
                }
                else if ((CategoryFor(name) & cats) != 0)
                {
                    if (s == null) Values.Remove(name);
                    else Values[name] = s;
                }
            }
        }

        internal void Write(XmlWriter w, PropertyCategories cats)
        {
            foreach (KeyValuePair<string, object> p in Values)
            {
                if (p.Value is ISettingsHost h)
                {
                    w.WriteStartElement("Part");
                    w.WriteAttributeString("name", p.Key);
                    w.WriteAttributeString("type", p.Value.GetType().FullName);
                    h.S.Write(w, cats);
                    w.WriteEndElement();
                }
                else if ((CategoryFor(p.Key) & cats) != 0 && p.Value != null)
                {
                    w.WriteStartElement("Value");
                    w.WriteAttributeString("name", p.Key);
                    if (p.Value is Color c)
                    {
                        w.WriteAttributeString("type", "Color");
                        w.WriteString(c.ToArgb().ToString(CultureInfo.InvariantCulture));
                    }
                    else if (p.Value is Image img)
                    {
                        w.WriteAttributeString("type", "Image");
                        using (var ms = new MemoryStream())
                        {
                            img.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                            w.WriteString(Convert.ToBase64String(ms.ToArray()));
                        }
                    }
                    else
                    {
                        w.WriteAttributeString("type", p.Value.GetType().FullName);
                        w.WriteString(Convert.ToString(p.Value, CultureInfo.InvariantCulture));
                    }
                    w.WriteEndElement();
                }
            }
        }

        internal void Read(XmlElement e)
        {
            foreach (XmlElement c in e.ChildNodes.OfType<XmlElement>())
            {
                string name = c.GetAttribute("name"), type = c.GetAttribute("type");
                if (c.Name == "Part")
                {
                    var h = (ISettingsHost)Activator.CreateInstance(typeof(Settings).Assembly.GetType(type, true), true);
                    h.S.Owner = this;
                    h.S.Read(c);
                    Values[name] = h;
                }
                else if (type == "Color")
                    Values[name] = Color.FromArgb(int.Parse(c.InnerText, CultureInfo.InvariantCulture));
                else if (type == "Image")
                    Values[name] = new Bitmap(Image.FromStream(new MemoryStream(Convert.FromBase64String(c.InnerText))));
                else
                {
                    Type t = typeof(Settings).Assembly.GetType(type) ?? Type.GetType(type, true);
                    Values[name] = t.IsEnum ? Enum.Parse(t, c.InnerText) : Convert.ChangeType(c.InnerText, t, CultureInfo.InvariantCulture);
                }
            }
        }
    }
}
