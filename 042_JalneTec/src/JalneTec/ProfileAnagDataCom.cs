/*
 * Copies ProfileAnagData into the COM identity object of an entity profile. Scalars go across
 * unchanged, while indirizzo and pec become ProfileAddressCom and PecCom wrappers; each wrapper is
 * built only when the source has that part and is otherwise left null.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("6582b30e-4e83-48cd-ada7-d927ab2fc6e2")]
    [ClassInterface(ClassInterfaceType.None)]
    public class ProfileAnagDataCom : IProfileAnagDataCom
    {
        /// <summary>
        /// profileAnagData must be non-null; otherwise its first member read throws
        /// NullReferenceException.
        /// </summary>
        public ProfileAnagDataCom(ProfileAnagData profileAnagData)
        {
            // id_soggetto stays an int here, unlike the string id of search items.
            this.id_soggetto = profileAnagData.id_soggetto;
            this.denominazione = profileAnagData.denominazione;
            this.nome = profileAnagData.nome;
            this.cognome = profileAnagData.cognome;
            this.codice_fiscale = profileAnagData.codice_fiscale;
            this.partita_iva = profileAnagData.partita_iva;
            // The birth date is copied as the source string, with no dd-MM-yyyy reformatting,
            // unlike PeopleAnagDataCom.
            this.dt_nascita = profileAnagData.dt_nascita;
            this.cd_comune_nascita = profileAnagData.cd_comune_nascita;
            this.cd_nazione_nascita = profileAnagData.cd_nazione_nascita;
            this.cd_nazione = profileAnagData.cd_nazione;
            this.sesso = profileAnagData.sesso;
            // A null source address leaves indirizzo null, so clients must check it before reading
            // street fields.
            if(profileAnagData.indirizzo != null)
                this.indirizzo = new ProfileAddressCom(profileAnagData.indirizzo);
            this.telefono = profileAnagData.telefono;
            this.url_sito_web = profileAnagData.url_sito_web;
            // The same null rule applies to pec: PecCom is built only from a present source.
            if(profileAnagData.pec != null)
                this.pec = new PecCom(profileAnagData.pec);
        }
        public int id_soggetto { get; set; }
        public string denominazione { get; set; }
        public string nome { get; set; }
        public string cognome { get; set; }
        public string codice_fiscale { get; set; }
        public string partita_iva { get; set; }
        public string dt_nascita { get; set; }
        public string cd_comune_nascita { get; set; }
        public string cd_nazione_nascita { get; set; }
        public string cd_nazione { get; set; }
        public string sesso { get; set; }
        public IProfileAddressCom indirizzo { get; set; }
        public string telefono { get; set; }
        public string url_sito_web { get; set; }
        public IPecCom pec { get; set; }
    }
}
