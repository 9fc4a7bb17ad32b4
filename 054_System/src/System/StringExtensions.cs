/*
 * Hashes a string's UTF-8 bytes with SHA-1 and returns lowercase hex, two digits per byte, so a
 * digest has 40 characters. A null input hashes zero bytes.
 */
using System.Text;

namespace System
{
    public static class StringExtensions
    {
        public static string TextSHA1(this string text)
        {
            string digest = "";
            using (var algo = System.Security.Cryptography.HashAlgorithm.Create("SHA1"))
            {
                foreach (var b in algo?.ComputeHash(Encoding.UTF8.GetBytesSafe(text)) ?? new byte[] { })
                    digest += b.ToString("x02");
            }
            return digest;
        }
    }
}
