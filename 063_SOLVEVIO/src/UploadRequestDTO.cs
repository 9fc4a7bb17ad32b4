/*
 * Concrete request for ICWSCaller.SignDocumentAsync, exposed to COM through IUploadRequestDTO.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class UploadRequestDTO : IUploadRequestDTO
    {
        // Fields
        private Signer[] _signers;

        // Properties
        public bool areSignersOrdered { get; set; }
        public string documentType { get; set; }
        public string expiryDate { get; set; }
        public string fileContent { get; set; }
        public string fileName { get; set; }
        public string mainSignerId { get; set; }
        public Owner owner { get; set; }
        public string signatureMode { get; set; }
        public string signatureProcessName { get; set; }
        public string transmitterId { get; set; }
        /// <summary>
        /// Returns the Signer[] field as ISigner[] through array covariance, and returns null until
        /// SetSigners has run.
        /// </summary>
        public ISigner[] signers
        { get { return _signers; } }

        /// <summary>
        /// Keeps the reference it is given without making a copy, so when called from managed code,
        /// later changes to that array's elements show through signers.
        /// </summary>
        public void SetSigners(ref Signer[] value)
        { this._signers = value; }
    }
}
