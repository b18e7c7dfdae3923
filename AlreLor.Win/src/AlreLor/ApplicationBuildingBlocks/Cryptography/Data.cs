using System;
using System.Text;

namespace AlreLor.ApplicationBuildingBlocks.Cryptography
{
    /// <summary>
    /// A block of bytes for Symmetric, read and set as UTF-8 text or as hex text.
    /// </summary>
    public class Data
    {
        private byte[] m_Bytes = new byte[0];

        public Data()
        {
        }

        internal Data(byte[] bytes)
        {
            m_Bytes = bytes;
        }

        internal byte[] Bytes
        {
            get { return m_Bytes; }
        }

        public string Text
        {
            get { return Encoding.UTF8.GetString(m_Bytes); }
            set { m_Bytes = Encoding.UTF8.GetBytes(value); }
        }

        /// <summary>
        /// Two hex digits a byte, for example "0AFF" for the bytes 10 and 255.
        /// </summary>
        public string Hex
        {
            get { return BitConverter.ToString(m_Bytes).Replace("-", ""); }
            set
            {
                byte[] bytes = new byte[value.Length / 2];
                for (int i = 0; i < bytes.Length; i++)
                    bytes[i] = Convert.ToByte(value.Substring(i * 2, 2), 16);
                m_Bytes = bytes;
            }
        }
    }
}
