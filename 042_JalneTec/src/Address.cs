    /// <summary>
    /// Flat address of a registry entry (the shape of IAddressCom).
    /// </summary>
    public class Address
    {
        public string descrizione { get; set; }
        public string cap { get; set; }
        public string codice_comune { get; set; }
        public string provincia { get; set; }
    }
