/*
 * Copies a SaeCoding's codice and declaratoria into an ISaeCodingCom, the type of
 * IAteco_InfoCom.codifica_sae. A null saeCoding throws on the first read.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("92afb321-5f3c-400b-a70a-4ec17feb1392")]
    [ClassInterface(ClassInterfaceType.None)]
    public class SaeCodingCom : ISaeCodingCom
    {
        public SaeCodingCom(SaeCoding saeCoding)
        {
            this.codice = saeCoding.codice;
            this.declaratoria = saeCoding.declaratoria;
        }
        public string codice { get; set; }
        public string declaratoria { get; set; }
    }
}
