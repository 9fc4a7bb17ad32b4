/*
 * Dual COM interface for the data that ICWSCaller.SignersAddFES receives. Every member is a
 * read-write string, so birthDate travels as text in whatever format the caller supplies.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ISignersAddFESDTO
    {
        string birthCity { get; set; }
        string birthCountry { get; set; }
        string birthDate { get; set; }
        string cellNumber { get; set; }
        string email { get; set; }
        string firstName { get; set; }
        string fiscalCode { get; set; }
        string itemId { get; set; }
        string lastName { get; set; }
        string ownerDescription { get; set; }
        string ownerTaxId { get; set; }
        string ownerVatNumber { get; set; }
        string sex { get; set; }
    }
}
