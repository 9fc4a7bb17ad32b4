/*
 * Creates a new RSA key pair of 1024 or 4096 bits and returns its private and public CSP blobs as
 * Base64 strings.
 */
namespace Solradex.LUPrivate
{
    using System;
    using System.Runtime.InteropServices;
    using System.Security.Cryptography;

    [ComVisible(true), Guid("035E9D66-9160-4E5D-A9A1-37D7FDADB523"), ClassInterface(ClassInterfaceType.None), ProgId("Solradex.LUPrivate_RSAEncryptionPrivate")]
    public class RSAEncryptionPrivate : IRSAEncryptionPrivate
    {
        public void GenerateKeyPair(int keysize, out string keyPrivateBase64, out string keyPublicBase64)
        {
            keyPrivateBase64 = "";
            keyPublicBase64 = "";
            // Any other size leaves both outputs as empty strings rather than throwing, so callers
            // must check for empty output.
            switch (keysize)
            {
                case 0x400:
                case 0x1000:
                {
                    RSACryptoServiceProvider provider = new RSACryptoServiceProvider(keysize);
                    // Passing true includes the private parameters; false exports the public key
                    // only.
                    byte[] inArray = provider.ExportCspBlob(true);
                    byte[] buffer2 = provider.ExportCspBlob(false);
                    keyPrivateBase64 = Convert.ToBase64String(inArray);
                    keyPublicBase64 = Convert.ToBase64String(buffer2);
                    break;
                }
            }
        }
    }
}
