    /// <summary>
    /// Economic activity classification pair: a code and its description text.
    /// </summary>
    public class Ateco
    {
        public string description { get; set; }
        public string code { get; set; }
    }
