/*
 * Three strings: codice, declaratoria_inglese and descrizione_inglese, which SicCodingCom copies
 * from a SicCoding.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("98b90eab-01d6-4b30-b7fc-cfa21f5c86d2")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ISicCodingCom
    {
        [DispId(1)]
        string codice { get; set; }

        [DispId(2)]
        string declaratoria_inglese { get; set; }

        [DispId(3)]
        string descrizione_inglese { get; set; }
    }
}
