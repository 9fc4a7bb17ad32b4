    /// <summary>
    /// Registration record; CompanyActivityDataCom keeps only rea_number from it.
    /// </summary>
    public class ReaCode
    {
        public string cciaa { get; set; }
        public string rea_number { get; set; }
        public string registration_date { get; set; }

    }
