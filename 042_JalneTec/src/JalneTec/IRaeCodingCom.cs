/*
 * The codice and declaratoria strings typed as IAteco_InfoCom.codifica_rae; it has the same shape
 * as ISaeCodingCom but is a distinct COM type.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("a65459c7-8031-4853-af64-d3802ffc8824")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IRaeCodingCom
    {
        [DispId(1)]
        string codice { get; set; }

        [DispId(2)]
        string declaratoria { get; set; }
    }
}
