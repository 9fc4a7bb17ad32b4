/*
 * Five read-write strings typed as IAteco_InfoCom.codifica_nace: codice, declaratoria and
 * descrizione, with _inglese variants of the last two.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("d284277f-023b-4469-9f27-415e02721256")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INaceCodingCom
    {
        [DispId(1)]
        string codice { get; set; }

        [DispId(2)]
        string declaratoria { get; set; }

        [DispId(3)]
        string descrizione { get; set; }

        [DispId(4)]
        string declaratoria_inglese { get; set; }

        [DispId(5)]
        string descrizione_inglese { get; set; }
    }
}
