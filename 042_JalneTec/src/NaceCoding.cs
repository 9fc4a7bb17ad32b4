    /// <summary>
    /// NACE coding with Italian and English texts (copied by NaceCodingCom).
    /// </summary>
    public class NaceCoding
    {
        public string codice { get; set; }
        public string declaratoria { get; set; }
        public string descrizione { get; set; }
        public string declaratoria_inglese { get; set; }
        public string descrizione_inglese { get; set; }
    }
