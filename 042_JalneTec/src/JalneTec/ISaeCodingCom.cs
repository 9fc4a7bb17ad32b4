/*
 * The codice and declaratoria strings typed as IAteco_InfoCom.codifica_sae; it has the same
 * members as IRaeCodingCom under its own GUID.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("508bea39-9070-4c91-b400-43472e318505")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ISaeCodingCom
    {
        [DispId(1)]
        string codice { get; set; }

        [DispId(2)]
        string declaratoria { get; set; }
    }
}
