/*
 * Derives a 32-character seed from a BIOS UUID, taken from the argument or else read from the
 * machine through SharedFunctions, by repeating and cutting it, then returns its UTF-8 bytes as
 * Base64.
 */
namespace Solradex.LUPrivate
{
    using System;
    using System.Runtime.InteropServices;
    using System.Text;

    [ComVisible(true), Guid("6B40734C-5D08-4C08-AD6F-60A84129B909"), ProgId("Solradex.LUPrivate_AESEncryptionPrivate"), ClassInterface(ClassInterfaceType.None)]
    public class AESEncryptionPrivate : IAESEncryptionPrivate
    {
        /// <summary>
        /// In bits: 256 / 8 gives the 32-character target length.
        /// </summary>
        private const int dwKeySize = 0x100;

        public string GenerateKey(string biosUUIDParsed)
        {
            string biosUUID = string.Empty;
            int maxLength = dwKeySize / 8;
            if (string.IsNullOrEmpty(biosUUIDParsed))
            {
                biosUUID = SharedFunctions.GetBiosUUID();
            }
            else
            {
                biosUUID = biosUUIDParsed;
            }
            // An empty UUID skips the doubling, which could never grow it, so the method returns
            // an empty string; e.g. a 20-character UUID doubles to 40 and is then cut to 32.
            if (biosUUID.Length > 0 && biosUUID.Length < maxLength)
            {
                while (biosUUID.Length < maxLength)
                {
                    biosUUID = biosUUID + biosUUID;
                }
            }
            if (biosUUID.Length > maxLength)
            {
                biosUUID = biosUUID.Substring(0, maxLength);
            }
            if (biosUUID.Length == maxLength)
            {
                biosUUID = Convert.ToBase64String(Encoding.UTF8.GetBytes(biosUUID));
            }
            return biosUUID;
        }
    }
}
