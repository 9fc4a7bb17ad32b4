    /// <summary>
    /// Street of an address; AddressCom copies its description.
    /// </summary>
    public class Street
    {
        public string description { get; set; }
    }
