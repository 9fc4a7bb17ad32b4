    /// <summary>
    /// Province of an address; AddressCom copies only its code.
    /// </summary>
    public class Province
    {
        public string code { get; set; }
        public string description { get; set; }
    }
