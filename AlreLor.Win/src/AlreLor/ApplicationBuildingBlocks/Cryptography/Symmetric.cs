using System;
using System.Security.Cryptography;
using System.Text;

namespace AlreLor.ApplicationBuildingBlocks.Cryptography
{
    /// <summary>
    /// Encrypts and decrypts Data with a symmetric algorithm and the key set in Key.
    /// </summary>
    public class Symmetric
    {
        public enum Provider
        {
            Rijndael
        }

        /// <summary>
        /// The initialization vector used when the caller asks for the default one, so that
        /// whatever is encrypted with a key can be decrypted later with the same key alone.
        /// </summary>
        private const string DefaultInitializationVector = "AlreLor.Symmetric";

        private readonly SymmetricAlgorithm m_Algorithm;
        private Data m_Key = new Data();

        public Symmetric(Provider provider, bool useDefaultInitializationVector)
        {
            switch (provider)
            {
                case Provider.Rijndael:
                    m_Algorithm = Rijndael.Create();
                    break;
            }
            if (useDefaultInitializationVector)
                m_Algorithm.IV = Fit(Encoding.UTF8.GetBytes(DefaultInitializationVector), m_Algorithm.BlockSize / 8);
        }

        public Data Key
        {
            get { return m_Key; }
            set { m_Key = value; }
        }

        public Data Encrypt(Data data)
        {
            m_Algorithm.Key = LegalKey();
            using (ICryptoTransform transform = m_Algorithm.CreateEncryptor())
                return new Data(transform.TransformFinalBlock(data.Bytes, 0, data.Bytes.Length));
        }

        public Data Decrypt(Data data)
        {
            m_Algorithm.Key = LegalKey();
            using (ICryptoTransform transform = m_Algorithm.CreateDecryptor())
                return new Data(transform.TransformFinalBlock(data.Bytes, 0, data.Bytes.Length));
        }

        /// <summary>
        /// The key's bytes cut or padded with zeros to the smallest legal key size that holds them,
        /// or to the largest legal size when none does.
        /// </summary>
        private byte[] LegalKey()
        {
            KeySizes sizes = m_Algorithm.LegalKeySizes[0];
            int bits = Math.Max(sizes.MinSize, Math.Min(sizes.MaxSize, m_Key.Bytes.Length * 8));
            while (!m_Algorithm.ValidKeySize(bits))
                bits += 8;
            return Fit(m_Key.Bytes, bits / 8);
        }

        private static byte[] Fit(byte[] bytes, int length)
        {
            byte[] result = new byte[length];
            Array.Copy(bytes, result, Math.Min(bytes.Length, length));
            return result;
        }
    }
}
