/*
 * Concrete signer that COM reaches only through ISigner. The signature array sits in a private
 * field, which SetSignatureData writes and the signatureData getter reads.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class Signer : ISigner
    {
        // Fields
        private SignatureData[] _signatureData;

        // Properties
        public bool canEmailBeSentAgain { get; set; }
        public string email { get; set; }
        public string firstName { get; set; }
        public string fiscalCode { get; set; }
        public string lastName { get; set; }
        public string mobile { get; set; }
        public ISignatureData[] signatureData
        { get { return _signatureData; } }

        /// <summary>
        /// Assigns value to the field without copying or checking it. The getter returns this same
        /// array as ISignatureData[] through array covariance, and it returns null until this
        /// method runs.
        /// </summary>
        public void SetSignatureData(ref SignatureData[] value)
        { this._signatureData = value; }
    }
}
