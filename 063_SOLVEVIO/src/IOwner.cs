/*
 * Late-bound COM interface with six read-write strings that describe an owner, including vat,
 * fiscalCode and kind.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOwner
    {
        string firstName { get; set; }
        string lastName { get; set; }
        string companyName { get; set; }
        string vat { get; set; }
        string fiscalCode { get; set; }
        string kind { get; set; }
    }
}
