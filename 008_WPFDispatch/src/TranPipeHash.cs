using System.Security.Cryptography;
using System.Text;

namespace WPF_Dispatch
{
    internal partial class TranPipe
    {
        /// <summary>The hash of the data as lower-case hex (the key of the portal's session cache).</summary>
        private static string GetMd5Hash(MD5 md5Hash, byte[] input)
        {
            var hash = md5Hash.ComputeHash(input);
            var text = new StringBuilder(hash.Length * 2);
            foreach (var b in hash) text.Append(b.ToString("x2"));
            return text.ToString();
        }
    }
}
