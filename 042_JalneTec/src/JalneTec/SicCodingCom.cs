/*
 * Copies a SicCoding's codice and both _inglese texts into the COM object. The source must be
 * non-null, since the first read throws otherwise, and values pass through without conversion.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("0b11f79d-30b8-4e0d-b1e9-d638b616da0c")]
    [ClassInterface(ClassInterfaceType.None)]
    public class SicCodingCom : ISicCodingCom
    {
        public SicCodingCom(SicCoding sicCoding)
        {
            this.codice = sicCoding.codice;
            this.declaratoria_inglese = sicCoding.declaratoria_inglese;
            this.descrizione_inglese = sicCoding.descrizione_inglese;
        }
        public string codice { get; set; }
        public string declaratoria_inglese { get; set; }
        public string descrizione_inglese { get; set; }
    }
}
