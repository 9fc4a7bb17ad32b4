using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace WPF_Dispatch
{
    /// <summary>
    /// The encryption of the dispatcher's settings file (config.ini): Rijndael with key and IV derived
    /// from the given key, over the UTF-16 text, as Base64.
    /// </summary>
    internal static class CryptonEncDec
    {
        private static readonly byte[] Salt = new byte[13];

        public static string Encrypt(string clearText, string key)
        {
            var pdb = new PasswordDeriveBytes(key, Salt);
            return Convert.ToBase64String(Transform(Encoding.Unicode.GetBytes(clearText), pdb.GetBytes(32), pdb.GetBytes(16), true));
        }

        public static string Decrypt(string cipherText, string key)
        {
            var pdb = new PasswordDeriveBytes(key, Salt);
            return Encoding.Unicode.GetString(Transform(Convert.FromBase64String(cipherText), pdb.GetBytes(32), pdb.GetBytes(16), false));
        }

        private static byte[] Transform(byte[] data, byte[] key, byte[] iv, bool encrypt)
        {
            using (var ms = new MemoryStream())
            using (var alg = Rijndael.Create())
            {
                alg.Key = key;
                alg.IV = iv;
                using (var cs = new CryptoStream(ms, encrypt ? alg.CreateEncryptor() : alg.CreateDecryptor(), CryptoStreamMode.Write))
                    cs.Write(data, 0, data.Length);
                return ms.ToArray();
            }
        }
    }
}
