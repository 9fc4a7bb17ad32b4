    /// <summary>
    /// Code plus declaratoria text, wrapped by SaeCodingCom inside Ateco_InfoCom.
    /// </summary>
    public class SaeCoding
    {
        public string codice { get; set; }
        public string declaratoria { get; set; }
    }
