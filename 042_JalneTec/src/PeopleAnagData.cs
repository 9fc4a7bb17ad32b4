    /// <summary>
    /// Person identity fields kept as strings (dt_nascita, id_soggetto, denominazione,
    /// codice_fiscale) plus an Address.
    /// </summary>
    public class PeopleAnagData
    {
        public string dt_nascita { get; set; }
        public string id_soggetto { get; set; }
        public string denominazione { get; set; }
        public string codice_fiscale { get; set; }
        public Address indirizzo { get; set; }
    }
