    /// <summary>
    /// Economic and size figures of a profile, all held as strings as deserialized, so numbers and
    /// dates must be parsed by whoever reads them; ProfileDataEconDimCom receives it.
    /// </summary>
    public class ProfileDataEconDim
    {
        public string numero_dipendenti { get; set; }
        public string numero_unita_locali { get; set; }
        public string anno_ultimo_bilancio { get; set; }
        public string data_chiusura_ultimo_bilancio { get; set; }
        public string fatturato { get; set; }
        public string capitale_sociale { get; set; }
        public string mol { get; set; }
        public string attivo { get; set; }
        public string patrimonio_netto { get; set; }
    }
