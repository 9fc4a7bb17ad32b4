    /// <summary>
    /// Entity profile reply: identity, activity and economic/size data, plus an error set on non-OK
    /// replies.
    /// </summary>
    public class EntityProfileResult
    {
        public ProfileAnagData dati_anagrafici { get; set; }
        public ProfileActivityData dati_attivita { get; set; }
        public ProfileDataEconDim dati_economici_dimensionali { get; set; }
        public ResponseError ResponseError { get; set; }
    }
