/*
 * Dual COM interface for the request that ICWSCaller.SignDocumentAsync receives. signers is
 * read-only and is filled through SetSigners with an array of concrete Signer objects passed by
 * reference. owner is typed as the concrete Owner class.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IUploadRequestDTO
    {
        // Methods
        void SetSigners(ref Signer[] value);

        // Properties
        bool areSignersOrdered { get; set; }
        string documentType { get; set; }
        string expiryDate { get; set; }
        string fileContent { get; set; }
        string fileName { get; set; }
        string mainSignerId { get; set; }
        Owner owner { get; set; }
        string signatureMode { get; set; }
        string signatureProcessName { get; set; }
        string transmitterId { get; set; }
        ISigner[] signers { get; }

    }
}
