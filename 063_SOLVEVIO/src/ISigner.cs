/*
 * Dual COM interface for one signer. signatureData has no setter, so clients assign it through
 * SetSignatureData, which takes an array of concrete SignatureData by reference.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ISigner
    {
        // Properties
        bool canEmailBeSentAgain { get; set; }
        string email { get; set; }
        string firstName { get; set; }
        string fiscalCode { get; set; }
        string lastName { get; set; }
        string mobile { get; set; }
        ISignatureData[] signatureData { get; }
        void SetSignatureData(ref SignatureData[] value);
    }
}
