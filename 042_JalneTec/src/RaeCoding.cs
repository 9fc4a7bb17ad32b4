    /// <summary>
    /// Code plus declaratoria text, wrapped by RaeCodingCom inside Ateco_InfoCom.
    /// </summary>
    public class RaeCoding
    {
        public string codice { get; set; }
        public string declaratoria { get; set; }
    }
