namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    
    
    /// <summary>
    /// Table Column Description: Table to be used for the tables of maintenance and indication of spending types that are not directly locked to an item.For use with AlyanteDistribuzione.
    ///For use with Alyante
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="")]
    public partial class SpesaVariaMGDTO : global::SolraDex.AlyCE.Services.Common.DTO.BaseDTO
    {
        
        /// <summary>
        /// Table Column Codice: (nvarchar(20), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Codice { get; set; }
        
        /// <summary>
        /// Table Column Descrizione: nvarchar(max)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Descr { get; set; }
        
        /// <summary>
        /// Table Column Include iva: (tinyint, not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgIvaincl { get; set; }
        
        /// <summary>
        /// Table Column Orario Minimo Fatt.: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgOramin { get; set; }
        
        /// <summary>
        /// Table Column Cod. Ritenuta R.Fatto S.A.: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgRicfatriep { get; set; }
        
        /// <summary>
        /// Table Column Flag Vendita Mag.mista: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgVentamm { get; set; }
        
        /// <summary>
        /// Table Column Flag Vendita Magazzino: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgVentstat { get; set; }
        
        /// <summary>
        /// Table Column Chiave Unica Tabelle Ditta (CG99): (decimal(10,6), null)
        /// Foreign key table: TS_Ditte
        /// Foreign key column: IdmediaCG99
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal? IdmediaCg99 { get; set; }
        
        /// <summary>
        /// Table Column Indicatore Ritenuta R.Fatt.S.A.: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndFatriep { get; set; }
        
        /// <summary>
        /// Table Column Indicatore Gest. Intrastat: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndGesintra { get; set; }
        
        /// <summary>
        /// Table Column Indicatore Rottura Corpo: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndRotturacorpo { get; set; }
        
        /// <summary>
        /// Table Column Tipo aliquota: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndTipoaliq { get; set; }
        
        /// <summary>
        /// Table Column Indicatore tipo dati evasione ordini: (decimal(10,6), not null)
        /// Foreign key table: [MG_TabelleModulo.TipiEvasione]
        /// Foreign key column: [Idprov]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndTipoevas { get; set; }
        
        /// <summary>
        /// Table Column Indicatore Tipo Spesa: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndTipospesa { get; set; }
        
        /// <summary>
        /// Table Column Indicatore Totale FT/NC: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndTipotot { get; set; }
        
        /// <summary>
        /// Table Column Indicatore Tipo Totale imponibile: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndTotspese { get; set; }
    }
}
