    /// <summary>
    /// One search hit: company_info decides whether CompanyCom fills its data, and address becomes
    /// an AddressCom.
    /// </summary>
    public class Subject
    {
        public string subject_id { get; set; }
        public string subject_type { get; set; }
        public string tax_code { get; set; }
        public CompanyInfo company_info { get; set; }
        public PersonInfo person_info { get; set; }
        public AddressInfo address { get; set; }
    }
