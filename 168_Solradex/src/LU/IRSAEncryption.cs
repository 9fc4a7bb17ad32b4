// Missing own interface and enum, written from RSAEncryption: what COM callers see of it, and its key sizes
// (1024 bit, the default, and 4096 bit, the other size 169's key-pair generator makes).
using System;
using System.Runtime.InteropServices;

namespace Solradex.LU
{
    [ComVisible(true), Guid("9F53F1FD-AA60-49A5-A9E5-92D8E387926E")]
    public enum RSAKeySize
    {
        Size1024 = 1024,
        Size4096 = 4096
    }

    [ComVisible(true), Guid("4D4C93F6-BB8C-4F01-8775-6395C556EF0D"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IRSAEncryption
    {
        RSAKeySize KeySize { get; set; }
        string Encrypt(string inputString, byte[] keyPublicBytes);
        string Encrypt(string inputString, string keyPublicBase64);
        string Decrypt(string inputStringBase64, byte[] keyPrivateBytes);
        string Decrypt(string inputStringBase64, string keyPrivateBase64);
        void GenerateKeyPair(out string keyPrivateBase64, out string keyPublicBase64);
    }
}
