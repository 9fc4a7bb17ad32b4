    /// <summary>
    /// Company details read from a Subject; CompanyActivityDataCom copies the activity status code,
    /// operational flag, Ateco code and REA number from it.
    /// </summary>
    public class CompanyInfo
    {
        public string business_name { get; set; }
        public string vat_number { get; set; }
        public bool operational_flag { get; set; }
        public EconominicActivity economic_activity { get; set; }
        public ActivityStatus activity_status { get; set; }
        public ReaCode rea_code { get; set; }

    }    
