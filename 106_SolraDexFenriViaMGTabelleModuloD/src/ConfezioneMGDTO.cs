using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    
    
    /// <summary>
    /// Table Column Description: Table to be used with the package table. For use with AlyanteDistribuzione.
    ///For use with Alyante
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="")]
    public partial class ConfezioneMGDTO : global::SolraDex.AlyCE.Services.Common.DTO.BaseDTO
    {
        
        /// <summary>
        /// Table Column CON Codice  (MG96): (nvarchar(10), not null)
        /// Foreign key table: [MG_TabelleModulo.Confezioni]
        /// Foreign key column: [CodConfez]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string CodConfez { get; set; }
        
        /// <summary>
        /// Table Column Descrizione confezione: (nvarchar(100), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Descconfez { get; set; }
        
        /// <summary>
        /// Table Column Ditta (CG18): (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal DittaCg18 { get; set; }
        
        /// <summary>
        /// Table Column Flag di sistema U: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgStetic { get; set; }
        
        /// <summary>
        /// Table Column Chiave Unica record (CCIDMEDIA): (nvarchar(255), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Idmedia { get; set; }
        
        /// <summary>
        /// Table Column Id provvisorio: (int, not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public int Idprov { get; set; }

        /// <summary>
        /// Descriptions of this package type in other languages, one element per language, next to
        /// the base text in Descconfez. The array travels inside every ConfezioneMGDTO, so it is
        /// also repeated for every item package that embeds this type. It may arrive as null rather
        /// than as an empty array when the service did not fill it, so callers should treat null
        /// and empty the same way.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public DescrizioneLinguaMGDTO[] DescrizioniLingua { get; set; }
    }
}
