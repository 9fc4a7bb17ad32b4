    /// <summary>
    /// Company identity fields (id_soggetto, denominazione, partita_iva) plus an Address object.
    /// </summary>
    public class CompanyAnagData
    {
        public string id_soggetto { get; set; }
        public string denominazione { get; set; }
        public string partita_iva { get; set; }
        public Address indirizzo { get; set; }
    }
