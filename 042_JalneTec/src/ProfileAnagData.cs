    /// <summary>
    /// Registry section of a profile (copied by ProfileAnagDataCom).
    /// </summary>
    public class ProfileAnagData
    {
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
        public ProfileAddress indirizzo { get; set; }
        public string telefono { get; set; }
        public string url_sito_web { get; set; }
        public Pec pec { get; set; }
    }
