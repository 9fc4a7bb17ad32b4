// Missing own interface, written from its class: what COM callers see of AESEncryption.
using System;
using System.Runtime.InteropServices;

namespace Solradex.LU
{
    [ComVisible(true), Guid("AD71C322-4C1B-46EF-A3A0-7CBC18F37C08"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IAESEncryption
    {
        bool ModeCBC { get; set; }
        string Encrypt(string inputString, byte[] keyBytes);
        string Encrypt(string inputString, string keyBase64);
        string Decrypt(string inputStringBase64, byte[] keyBytes);
        string Decrypt(string inputStringBase64, string keyBase64);
        string GenerateKey(string passid);
    }
}
