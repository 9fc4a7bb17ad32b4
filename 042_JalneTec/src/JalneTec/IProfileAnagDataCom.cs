/*
 * Identity section of an entity profile: name parts, codice_fiscale, partita_iva, birth data,
 * nation, sex, a full IProfileAddressCom, phone, web site and pec emails. ProfileAnagDataCom
 * copies these from ProfileAnagData and builds the address and pec wrappers only when the source
 * has them.
 */
using System.Runtime.InteropServices;
using System.Security.Policy;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("099b9b5c-5833-4860-8549-fdc1cef83a4a")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IProfileAnagDataCom
    {

        /// <summary>
        /// This is an int here, while ICompanyAnagDataCom and IPeopleAnagDataCom type id_soggetto
        /// as a string.
        /// </summary>
        [DispId(1)]
        int id_soggetto { get; set; }

        [DispId(2)]
        string denominazione { get; set; }

        [DispId(3)]
        string nome { get; set; }

        [DispId(4)]
        string cognome { get; set; }

        [DispId(5)]
        string codice_fiscale { get; set; }

        [DispId(6)]
        string partita_iva { get; set; }

        /// <summary>
        /// The birth date is kept as the source string; unlike PeopleAnagDataCom, nothing reformats
        /// it on this path.
        /// </summary>
        [DispId(7)]
        string dt_nascita { get; set; }

        [DispId(8)]
        string cd_comune_nascita { get; set; }

        [DispId(9)]
        string cd_nazione_nascita { get; set; }

        [DispId(10)]
        string cd_nazione { get; set; }

        [DispId(11)]
        string sesso { get; set; }

        [DispId(12)]
        IProfileAddressCom indirizzo { get; set; }

        [DispId(13)]
        string telefono { get; set; }

        [DispId(14)]
        string url_sito_web { get; set; }

        [DispId(15)]
        IPecCom pec { get; set; }

    }
}
