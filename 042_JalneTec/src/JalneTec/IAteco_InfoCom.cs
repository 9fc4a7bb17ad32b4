/*
 * Groups a profile's codings behind one dual interface, typed as
 * IProfileActivityDataCom.ateco_info: codifica_ateco, codifica_nace, codifica_rae and codifica_sae
 * are single objects and CodificheSic is a collection.
 */
using System.Collections;
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("311dc7c0-a527-46aa-babd-98c7c51a6604")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IAteco_InfoCom
    {
        [DispId(1)]
        IAtecoCodingCom codifica_ateco { get; set; }

        [DispId(2)]
        INaceCodingCom codifica_nace { get; set; }

        /// <summary>
        /// This is a non-generic IEnumerable because COM cannot expose generic collections.
        /// </summary>
        [DispId(3)]
        IEnumerable CodificheSic { get; set; }

        [DispId(4)]
        IRaeCodingCom codifica_rae { get; set; }

        [DispId(5)]
        ISaeCodingCom codifica_sae { get; set; }
    }
}
