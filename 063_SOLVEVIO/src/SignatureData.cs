/*
 * Concrete ISignatureData made of plain auto-properties. textPatternRegion is typed as the
 * concrete TextPatternRegion class and stays null until a caller assigns one.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class SignatureData : ISignatureData
    {
        // Properties
        public TextPatternRegion textPatternRegion { get; set; }
        public string longDescription { get; set; }
        public bool optional { get; set; }
        public string positioningStrategy { get; set; }
        public string shortDescription { get; set; }
        public string signatureType { get; set; }
    }
}
