    /// <summary>
    /// Activity section of a profile (copied by ProfileActivityDataCom).
    /// </summary>
    public class ProfileActivityData
    {
        public string codice_stato_attivita { get; set; }
        public string stato_attivita { get; set; }
        public bool flag_operativa { get; set; }
        public string data_costituzione { get; set; }
        public string data_inizio_attivita { get; set; }
        public string data_cessazione_attivita { get; set; }
        public string natura_giuridica { get; set; }
        public string codice_rea { get; set; }
        public string data_iscrizione_rea { get; set; }
        public Ateco_Info ateco_info { get; set; }
    }
