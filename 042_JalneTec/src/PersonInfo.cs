    /// <summary>
    /// Person details of a search subject; birth_date comes as yyyy-MM-dd text.
    /// </summary>
    public class PersonInfo
    {
        public string first_name { get; set; }
        public string last_name { get; set; }
        public string birth_date { get; set; }
    }
