namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    
    
    /// <summary>
    /// Table Column Description: Table to be used for maintenance tables, fixed texts and texts to be printed on the order
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="")]
    public partial class TestoFissoMGDTO : global::SolraDex.AlyCE.Services.Common.DTO.BaseDTO
    {
        
        /// <summary>
        /// Table Column Codice: (nvarchar(20), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Codice { get; set; }
        
        /// <summary>
        /// Table Column Data Fine Validità: (datetime, null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<System.DateTime> Datafineval { get; set; }
        
        /// <summary>
        /// Table Column Data Inizio Validità: (datetime, null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<System.DateTime> Datainizioval { get; set; }
        
        /// <summary>
        /// Table Column Descrizione: nvarchar(max)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Descr { get; set; }
        
        /// <summary>
        /// Table Column Chiave Unica Tabelle Ditta (CG99): (decimal(10,6), null)
        /// Foreign key table: TS_Ditte
        /// Foreign key column: IdmediaCG99
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal? IdmediaCg99 { get; set; }
        
        /// <summary>
        /// Table Column Id provvisorio: (int, not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public int Idprov { get; set; }
        
        /// <summary>
        /// Table Column Indicatore tipo dati evasione ordini: (decimal(10,6), not null)
        /// Foreign key table: [MG_TabelleModulo.TipiEvasione]
        /// Foreign key column: [Idprov]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndTipoevas { get; set; }
        
        /// <summary>
        /// Table Column Testo: nvarchar(max)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Testo { get; set; }
    }
}
