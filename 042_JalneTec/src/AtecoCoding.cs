    /// <summary>
    /// ATECO coding of a profile with its macro-sector (copied by AtecoCodingCom).
    /// </summary>
    public class AtecoCoding
    {
        public string codice_ateco { get; set; }
        public string ateco { get; set; }
        public string codice_macrosettore { get; set; }
        public string macrosettore { get; set; }
    }
