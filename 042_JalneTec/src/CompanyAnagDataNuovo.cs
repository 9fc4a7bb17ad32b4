    /// <summary>
    /// Like CompanyAnagData, but keyed by subject_id and carrying a CompanyInfo instead of
    /// partita_iva.
    /// </summary>
    public class CompanyAnagDataNuovo
    {
        public string subject_id { get; set; }
        public string denominazione { get; set; }
        public CompanyInfo company_info { get; set; }
        public Address indirizzo { get; set; }
    }
