using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    
    
    /// <summary>
    /// Table Column Description: Multiple agent for client and supplier registry For use with AlyanteDistribuzione.
    ///For use with Alyante
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="")]
    public partial class AgentiMultipliMGDTO : global::SolraDex.AlyCE.Services.Common.DTO.BaseDTO
    {
        
        /// <summary>
        /// Table Column AGMG Riferimento Agente (MG17): (int, not null)
        /// Foreign key table: [MG_TabelleModulo.Agenti]
        /// Foreign key column: [Idprov]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public int AgenteMGMg17 { get; set; }
        
        /// <summary>
        /// Table Column Anagrafico CF/CO (CG44): (decimal(10,6), not null)
        /// Foreign key table: [CG_TabelleModulo.CliFor]
        /// Foreign key column: [Idprov]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal CliforCg44 { get; set; }
        
        /// <summary>
        /// Table Column Codice tabella provigioni: (decimal(10,6), null)
        /// Foreign key table: [Alyante-MG_TabelleModulo].[TabelleProvvigioni]
        /// Foreign key column: [Idprov
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> CodTabprov { get; set; }
        
        /// <summary>
        /// Table Column Ditta (CG18): (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal DittaCg18 { get; set; }
        
        /// <summary>
        /// Table Column Flag agente riferimento fiscale: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgAgerifer { get; set; }
        
        /// <summary>
        /// Table Column Flag collegamento alle regole di calcolo dei provvigionali: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgRegart { get; set; }
        
        /// <summary>
        /// Table Column Modalità calcolo provvigioni: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndModcalc { get; set; }
        
        /// <summary>
        /// Table Column Percentuale provvigione: (decimal(18,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Perprov { get; set; }
        
        /// <summary>
        /// Table Column Ripartizione provvigione:  (decimal(18,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Regprov { get; set; }
        
        /// <summary>
        /// Table Column Riga agente: (decimal(10,6), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> Rigacolprov { get; set; }
        
        /// <summary>
        /// Table Column Tipo record CF/CO: (decimal(18,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal TipocfCg44 { get; set; }

        /// <summary>
        /// Navigation to the agent that AgenteMGMg17 refers to, sent with the record so a client
        /// can read the agent's data without a second call. It is a separate data member from the
        /// key, so nothing in this class keeps the two in step: when the key changes, this object
        /// still describes the previous agent until it is loaded again. It may be null when the
        /// service sends only the key columns.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public AgenteMGDTO AgenteMG { get; set; }

        /// <summary>
        /// Navigation to the customer or supplier record that CliforCg44 and TipocfCg44 refer to.
        /// As with AgenteMG, the class itself never copies the key into this object or back, so a
        /// caller that edits CliforCg44 should not rely on CliFor describing the new party. Under
        /// DataContractSerializer an unset reference travels as an empty element and arrives as
        /// null, so readers should check for null before use.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public ClienteFornitoreMGDTO CliFor { get; set; }
    }
}
