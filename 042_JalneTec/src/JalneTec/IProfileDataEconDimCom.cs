/*
 * Economic and size figures of an entity profile, from numero_dipendenti through patrimonio_netto.
 * Every member is a string, including counts, years and amounts, so COM clients must parse numbers
 * themselves. ProfileDataEconDimCom copies the values unchanged.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("61b528e0-2865-4df2-821b-4eaa850f8067")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IProfileDataEconDimCom
    {
        [DispId(1)]
        string numero_dipendenti { get; set; }
        [DispId(2)]
        string numero_unita_locali { get; set; }
        [DispId(3)]
        string anno_ultimo_bilancio { get; set; }
        [DispId(4)]
        string data_chiusura_ultimo_bilancio { get; set; }
        [DispId(5)]
        string fatturato { get; set; }
        [DispId(6)]
        string capitale_sociale { get; set; }
        [DispId(7)]
        string mol { get; set; }
        [DispId(8)]
        string attivo { get; set; }
        [DispId(9)]
        string patrimonio_netto { get; set; }
    }
}
