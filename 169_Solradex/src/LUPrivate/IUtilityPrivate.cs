/*
 * COM dispatch interface exposing BIOS UUID lookup, its alphanumeric-only form, and creation of
 * date-bound unlock tokens.
 */
namespace Solradex.LUPrivate
{
    using System;
    using System.Runtime.InteropServices;

    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComVisible(true), Guid("BA434FEC-A81A-4EF0-B249-AB906AF0A599")]
    public interface IUtilityPrivate
    {
        string GetBiosUUID();
        string GetParsedBiosUUID();
        string CreateUnlockToken(string code);
    }
}
