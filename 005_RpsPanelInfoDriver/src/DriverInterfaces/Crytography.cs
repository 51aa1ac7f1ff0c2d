// The cryptographers of the driver contract: the driver encrypts each connection info it hands to
// 001 with RijndaelCryptographer, and 001 encrypts the finished profile with StringCryptographer.
using System;
using System.Linq;
using System.Security.Cryptography;
using System.Text;

namespace DalleLixInfo.DriverInterfaces.Crytography
{
    public interface ICryptographer
    {
        string Encrypt(string plainText);
        string Decrypt(string cipherText);
    }

    /// <summary>Rijndael (AES, CBC, PKCS7) with a fixed key and IV; the cipher text is Base64.</summary>
    public class RijndaelCryptographer : ICryptographer
    {
        private readonly byte[] _key;
        private readonly byte[] _iv;

        public RijndaelCryptographer(byte[] key, byte[] iv)
        {
            _key = key;
            _iv = iv;
        }

        public string Encrypt(string plainText)
        {
            return Convert.ToBase64String(Transform(Encoding.UTF8.GetBytes(plainText), true));
        }

        public string Decrypt(string cipherText)
        {
            return Encoding.UTF8.GetString(Transform(Convert.FromBase64String(cipherText), false));
        }

        private byte[] Transform(byte[] data, bool encrypt)
        {
            using (var rijndael = new RijndaelManaged { Key = _key, IV = _iv })
            using (var transform = encrypt ? rijndael.CreateEncryptor() : rijndael.CreateDecryptor())
            {
                return transform.TransformFinalBlock(data, 0, data.Length);
            }
        }
    }

    public interface IStringCryptographer
    {
        byte[] Encrypt(string plainText);
        string Decrypt(byte[] cipherBytes);
    }

    /// <summary>
    /// AES with a key made from a passphrase (SHA-256 of its UTF-8 bytes). Each encryption takes a
    /// new random IV, written as the first 16 bytes of the result.
    /// </summary>
    public class StringCryptographer : IStringCryptographer
    {
        private readonly byte[] _key;

        public StringCryptographer(string passphrase)
        {
            using (var sha = SHA256.Create())
            {
                _key = sha.ComputeHash(Encoding.UTF8.GetBytes(passphrase));
            }
        }

        public byte[] Encrypt(string plainText)
        {
            using (var aes = Aes.Create())
            {
                aes.Key = _key;
                var data = Encoding.UTF8.GetBytes(plainText);
                using (var transform = aes.CreateEncryptor())
                {
                    return aes.IV.Concat(transform.TransformFinalBlock(data, 0, data.Length)).ToArray();
                }
            }
        }

        public string Decrypt(byte[] cipherBytes)
        {
            using (var aes = Aes.Create())
            {
                aes.Key = _key;
                aes.IV = cipherBytes.Take(16).ToArray();
                using (var transform = aes.CreateDecryptor())
                {
                    return Encoding.UTF8.GetString(transform.TransformFinalBlock(cipherBytes, 16, cipherBytes.Length - 16));
                }
            }
        }
    }
}
