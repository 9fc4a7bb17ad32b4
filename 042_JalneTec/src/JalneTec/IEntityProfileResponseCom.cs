/*
 * Read-only profile result for COM clients, split into identity, activity and economic-dimensional
 * sections; the properties have getters only, so a client cannot swap a section.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("23e31296-e705-4a58-9d9a-4861d54d0a63")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IEntityProfileResponseCom
    {
        [DispId(1)]
        IProfileAnagDataCom dati_anagrafici { get; }

        [DispId(2)]
        IProfileActivityDataCom dati_attivita { get; }

        [DispId(3)]
        IProfileDataEconDimCom dati_economici_dimensionali { get; }
    }
}
