    /// <summary>
    /// Address section of a profile (copied field by field by ProfileAddressCom).
    /// </summary>
    public class ProfileAddress
    {
        public string toponimo { get; set; }
        public string denominazione { get; set; }
        public string civico { get; set; }
        public string cap { get; set; }
        public string codice_comune { get; set; }
        public string frazione { get; set; }
        public string provincia { get; set; }
        public string regione { get; set; }
        public string nazione { get; set; }
        public string area_geografica { get; set; }
        public int latitudine { get; set; }
        public int longitudine { get; set; }
    }
