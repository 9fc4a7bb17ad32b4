/*
 * COM dispatch interface exposing RSA key-pair generation, returning both keys as Base64 strings
 * through out parameters.
 */
namespace Solradex.LUPrivate
{
    using System;
    using System.Runtime.InteropServices;

    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComVisible(true), Guid("04675FAC-C86B-411C-B1DD-469785D8E687")]
    public interface IRSAEncryptionPrivate
    {
        void GenerateKeyPair(int keysize, out string keyPrivateBase64, out string keyPublicBase64);
    }
}
