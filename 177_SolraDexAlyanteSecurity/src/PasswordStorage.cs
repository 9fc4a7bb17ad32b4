// Missing own code of the product, written from its callers (014, 015, 018, 028, 041, 051, 055, 062, 063,
// 074, 086, 088, 112, 119, 121, 135): a stored password is the marker "ô§Wædá" followed by the text
// XOR-ed character by character with a repeating key (the scheme of SetConfig.XOREncryption in 050).
// The product's own key is not in the code base; KEY is a placeholder, like the other keys of the tree.
using System;
using System.Text;

namespace SolraDex.Alyante.Security
{
    public class PasswordStorage
    {
        /// <summary>Marks a value written by XOREncrypt (callers test for it, see 028/041/074/086).</summary>
        public const string Prefix = "\u00F4\u00A7W\u00E6d\u00E1";

        private const string KEY = "PASSWORD_STORAGE_KEY_PLACEHOLDER";

        /// <summary>Returns Prefix + the XOR-ed text.</summary>
        public string XOREncrypt(string value)
        {
            return Prefix + Xor(value);
        }

        /// <summary>Undoes XOREncrypt; a value without the prefix is not encrypted and is returned as it is.</summary>
        public string XORDecrypt(string value)
        {
            if (!value.StartsWith(Prefix, StringComparison.Ordinal))
                return value;
            return Xor(value.Substring(Prefix.Length));
        }

        private static string Xor(string data)
        {
            var sb = new StringBuilder(data.Length);
            for (int i = 0; i < data.Length; i++)
                sb.Append((char)(data[i] ^ KEY[(i + 1) % KEY.Length]));
            return sb.ToString();
        }
    }
}
