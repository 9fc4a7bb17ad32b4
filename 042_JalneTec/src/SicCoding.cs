    /// <summary>
    /// One SIC code with English texts; Ateco_Info holds a list of these.
    /// </summary>
    public class SicCoding
    {
        public string codice { get; set; }
        public string declaratoria_inglese { get; set; }
        public string descrizione_inglese { get; set; }
    }
