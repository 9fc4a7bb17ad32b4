/*
 * Copies a RaeCoding's codice and declaratoria into an IRaeCodingCom, the type of
 * IAteco_InfoCom.codifica_rae. A null raeCoding throws on the first read.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("43ce7081-9801-4af6-94c6-8d4d58edbaae")]
    [ClassInterface(ClassInterfaceType.None)]
    public class RaeCodingCom : IRaeCodingCom
    {
        public RaeCodingCom(RaeCoding raeCoding)
        {
            this.codice = raeCoding.codice;
            this.declaratoria = raeCoding.declaratoria;
        }
        public string codice { get; set; }
        public string declaratoria { get; set; }
    }
}
