    /// <summary>
    /// Activity data of a company entry (the shape of ICompanyActivityDataCom).
    /// </summary>
    public class CompanyActivityData
    {
        public string codice_ateco { get; set; }
        public string ateco { get; set; }
        public string codice_stato_attivita { get; set; }
        public bool flag_operativa { get; set; }
        public string codice_rea { get; set; }
    }
