using System;
using System.Security.Cryptography;
using System.Text;

namespace BRATEZA.Encryption
{
    /// <summary>
    /// Encrypts the secrets the program keeps in settings and records (e.g. Setup\PassWord):
    /// AES-256-CBC with PKCS7 padding over the UTF-8 text, Base64 on the outside. The same as
    /// "openssl enc -aes-256-cbc -K KEY -iv IV -a -A" (scripts/setup.d/10-brateza.sh makes the
    /// seeded password that way, reading both values from here).
    /// </summary>
    public class CCrypt
    {
        private const string KEY = "5b1f0e9c27d64a83b2c8f1e07a3d96c4e85f2a1b7c0d493e86a2f5c1d7b8e390";
        private const string IV = "3c7a91e25f08b4d6a1e9c37b05f2d864";

        private static byte[] FromHex(string sHex)
        {
            byte[] bytes = new byte[sHex.Length / 2];
            for (int i = 0; i < bytes.Length; i++)
            {
                bytes[i] = Convert.ToByte(sHex.Substring(2 * i, 2), 16);
            }
            return bytes;
        }

        private static byte[] Transform(byte[] input, bool bEncrypt)
        {
            using (Aes aes = Aes.Create())
            {
                aes.Key = FromHex(KEY);
                aes.IV = FromHex(IV);
                using (ICryptoTransform t = bEncrypt ? aes.CreateEncryptor() : aes.CreateDecryptor())
                {
                    return t.TransformFinalBlock(input, 0, input.Length);
                }
            }
        }

        public string EncryptString(string sPlain)
        {
            return Convert.ToBase64String(Transform(Encoding.UTF8.GetBytes(sPlain), true));
        }

        /// <summary>
        /// Throws on text that EncryptString did not make.
        /// </summary>
        public string DecryptString(string sEncrypted)
        {
            return Encoding.UTF8.GetString(Transform(Convert.FromBase64String(sEncrypted), false));
        }
    }
}
