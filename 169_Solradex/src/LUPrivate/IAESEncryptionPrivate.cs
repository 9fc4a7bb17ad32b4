/*
 * COM dispatch interface through which late-bound clients call the BIOS-UUID-based key derivation.
 */
namespace Solradex.LUPrivate
{
    using System;
    using System.Runtime.InteropServices;

    [ComVisible(true), Guid("EDAD1AD7-D870-495C-AD29-9E08D22B501E"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IAESEncryptionPrivate
    {
        string GenerateKey(string biosUUIDParsed);
    }
}
