/*
 * Activity section of an entity profile: status code and text, flag_operativa, three activity
 * dates, natura_giuridica, codice_rea with its registration date, and nested ateco_info codings.
 * ProfileActivityDataCom fills it by copying ProfileActivityData field by field.
 */
using System.Runtime.InteropServices;
using System.Security.Policy;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("7bcf38b0-eff4-46ed-8e79-f7117fe42477")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IProfileActivityDataCom
    {

        [DispId(1)]
        string codice_stato_attivita { get; set; }

        [DispId(2)]
        string stato_attivita { get; set; }

        [DispId(3)]
        bool flag_operativa { get; set; }

        /// <summary>
        /// These dates are strings copied from the source without parsing, unlike the birth date
        /// that PeopleAnagDataCom reformats.
        /// </summary>
        [DispId(4)]
        string data_costituzione { get; set; }

        [DispId(5)]
        string data_inizio_attivita { get; set; }

        [DispId(6)]
        string data_cessazione_attivita { get; set; }

        [DispId(7)]
        string natura_giuridica { get; set; }

        [DispId(8)]
        string codice_rea { get; set; }

        [DispId(9)]
        string data_iscrizione_rea { get; set; }

        [DispId(10)]
        IAteco_InfoCom ateco_info { get; set; }

    }
}
