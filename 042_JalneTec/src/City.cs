    /// <summary>
    /// City of an address, with a code, an istat code and a description.
    /// </summary>
    public class City
    {
        public string code { get; set; }
        public string istat_code { get; set; }
        public string description { get; set; }
    }
