/*
 * Full address of an entity profile, from the street parts through regione, nazione and
 * area_geografica, plus coordinates; ProfileAddressCom copies each member from ProfileAddress
 * unchanged.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("b68a1622-7ec7-4b26-83c2-ffca3bf06808")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IProfileAddressCom
    {
        [DispId(1)]
        string toponimo { get; set; }

        [DispId(2)]
        string denominazione { get; set; }

        [DispId(3)]
        string civico { get; set; }

        [DispId(4)]
        string cap { get; set; }

        [DispId(5)]
        string codice_comune { get; set; }

        [DispId(6)]
        string frazione { get; set; }

        [DispId(7)]
        string provincia { get; set; }

        [DispId(8)]
        string regione { get; set; }

        [DispId(9)]
        string nazione { get; set; }

        [DispId(10)]
        string area_geografica { get; set; }

        /// <summary>
        /// The coordinates are int, and ProfileAddressCom assigns the source values without
        /// conversion.
        /// </summary>
        [DispId(11)]
        int latitudine { get; set; }

        [DispId(12)]
        int longitudine { get; set; }

    }
}
