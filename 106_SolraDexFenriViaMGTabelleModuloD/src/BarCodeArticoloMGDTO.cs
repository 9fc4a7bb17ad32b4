using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    
    
    /// <summary>
    /// Table Column Description: Barcode of the item For use with AlyanteDistribuzione.
    ///For use with Alyante
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="")]
    public partial class BarCodeArticoloMGDTO : global::SolraDex.AlyCE.Services.Common.DTO.BaseDTO
    {
        
        /// <summary>
        /// Table Column ART Codice interno articolo (MG66): (nvarchar(20), not null)
        /// Foreign key table: [MG_TabelleModulo.Articoli]
        /// Foreign key column: [CodArt]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string CodArtMg66 { get; set; }
        
        /// <summary>
        /// Table Column Codice barcode: nvarchar(max)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string CodBarcode { get; set; }
        
        /// <summary>
        /// Table Column Ditta (CG18): (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal DittaCg18 { get; set; }
        
        /// <summary>
        /// Table Column Calcolo totale: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgCheckdig { get; set; }
        
        /// <summary>
        /// Table Column Flag Inviocasuale: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgInviocas { get; set; }
        
        /// <summary>
        /// Table Column Stampa: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgStampa { get; set; }
        
        /// <summary>
        /// Table Column Chiave Unica Tabelle Ditta (CG99): (decimal(10,6), null)
        /// Foreign key table: TS_Ditte
        /// Foreign key column: IdmediaCG99
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> IdmediaCg99 { get; set; }
        
        /// <summary>
        /// Table Column Numeratore codice: (decimal(10,6), not null)
        /// Foreign key table: [MG_Servizi.ProgrammiCodici]
        /// Foreign key column: [Idprov
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndProven { get; set; }
        
        /// <summary>
        /// Table Column Gestione preferenziale: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndTipogest { get; set; }
        
        /// <summary>
        /// Table Column Ultima variazione: (datetime, null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<System.DateTime> Lastchange { get; set; }
        
        /// <summary>
        /// Table Column Numero decimali: (decimal(10,6), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> Numdec { get; set; }
        
        /// <summary>
        /// Table Column Numero di pezzi per collo di riferimento: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Numpzconf { get; set; }
        
        /// <summary>
        /// Table Column Opzione barcode-articolo (MG5E): nvarchar(max)
        /// Foreign key table: [MG_TabelleModulo.BarcodeArticolo]
        /// Foreign key column: [OpzioneMG5E]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string OpzioneMg5e { get; set; }
        
        /// <summary>
        /// Table Column Progressivo codici interni successivo: (decimal(10,6), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> ProgA { get; set; }
        
        /// <summary>
        /// Table Column Progressivo codici interni precedente: (decimal(10,6), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> ProgDa { get; set; }
        
        /// <summary>
        /// Table Column Tipo barcode(MG4B): (decimal(10,6), not null)
        /// Foreign key table: [MG_TabelleModulo.TipiBarcode]
        /// Foreign key columns: [Idprov]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal TipobarcodeMg4b { get; set; }
    }
}
