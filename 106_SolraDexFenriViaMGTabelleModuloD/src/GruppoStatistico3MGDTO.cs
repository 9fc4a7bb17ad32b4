namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    
    
    /// <summary>
    /// Table Column Description: Statistic group 3 table for analysis in MG of orders and warehouse movements and accounting movements in CG
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="")]
    public partial class GruppoStatistico3MGDTO : global::SolraDex.AlyCE.Services.Common.DTO.BaseDTO
    {
        
        /// <summary>
        /// Table Column Codice: (nvarchar(20), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string CodGrustat3 { get; set; }
        
        /// <summary>
        /// Table Column Descrizione: (nvarchar(100), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Desgrustat3 { get; set; }
        
        /// <summary>
        /// Table Column Ditta (CG18): (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal DittaCg18 { get; set; }
        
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
    }
}
