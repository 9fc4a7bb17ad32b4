/*
 * Reads the machine's BIOS UUID, optionally reduced to ASCII letters and digits, and builds unlock
 * tokens by AES-encrypting a code with a key derived from today's date, so the key changes each
 * day.
 */
namespace Solradex.LUPrivate
{
    using System;
    using System.Runtime.InteropServices;
    using System.Text;
    using Solradex.LU;

    [ComVisible(true), Guid("6AE699DF-294F-46F6-98C7-A18B392EAA62"), ClassInterface(ClassInterfaceType.None), ProgId("Solradex.LUPrivate_UtilityPrivate")]
    public class UtilityPrivate : IUtilityPrivate
    {
        public string GetParsedBiosUUID()
        {
            string biosUUID = GetBiosUUID();
            return RemoveUseLess(biosUUID);
        }

        private string RemoveUseLess(string st)
        {
            char ch = '\0';
            // Walks backwards so removing a character does not shift indices still to be visited;
            // case is kept because only the comparison is uppercased, e.g. "ab-1" becomes "ab1".
            for (int i = st.Length - 1; i >= 0; i--)
            {
                ch = char.ToUpper(st[i]);
                if (((ch >= 'A') && (ch <= 'Z')) || ((ch >= '0') && (ch <= '9')))
                {
                    continue;
                }
                st = st.Remove(i, 1);
            }
            return st;
        }

        public string GetBiosUUID()
        {
            return SharedFunctions.GetBiosUUID();
        }

        public string CreateUnlockToken(string code)
        {
            if (string.IsNullOrEmpty(code))
            {
                return "";
            }
            AESEncryption encryption = new AESEncryption {
                ModeCBC = false
            };
            code = "tS" + string.Format("{0:yyyyMMdd}", DateTime.Today) + code;
            return encryption.Encrypt(code, this.MakeUnlockKey());
        }

        private byte[] MakeUnlockKey()
        {
            string str = string.Format("{0:yyyyMMdd}", DateTime.Today) + "SECRET00";
            // Eight date digits plus eight characters make 16; doubling gives 32, equal to this
            // length, so the Substring does not trim.
            int length = 0x100 / 8;
            str = str + str;
            if (str.Length > length)
            {
                str = str.Substring(0, length);
            }
            return Encoding.UTF8.GetBytes(str);
        }
    }
}
