using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    
    
    /// <summary>
    /// Table Column Description: Table to be used with the item packaging table. For use with AlyanteDistribuzione.
    ///For use with Alyante
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="")]
    public partial class ConfezioneArticoloMGDTO : global::SolraDex.AlyCE.Services.Common.DTO.BaseDTO
    {
        
        /// <summary>
        /// Table Column Altezza: (decimal(11,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Altez { get; set; }
        
        /// <summary>
        /// Table Column Altezza collo: (decimal(11,6), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> Altezcollo { get; set; }
        
        /// <summary>
        /// Table Column Capacità del contenitore: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Capac { get; set; }
        
        /// <summary>
        /// Table Column Classe max. stock: (decimal(10,6), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> Classemaxstoc { get; set; }
        
        /// <summary>
        /// Table Column ART Codice interno articolo (MG66): (nvarchar(20), not null)
        /// Foreign key table: [MG_TabelleModulo.Articoli]
        /// Foreign key column: [CodArt]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string CodArtMg66 { get; set; }
        
        /// <summary>
        /// Table Column CON Tipo confezione (MG96): (nvarchar(10), not null)
        /// Foreign key table: [MG_TabelleModulo.TipiConfezione]
        /// Foreign key column: [CodConfez]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string CodConfezMg96 { get; set; }
        
        /// <summary>
        /// Table Column Colli per strato su bancale: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Collixbancale { get; set; }
        
        /// <summary>
        /// Table Column Colli x strato: (decimal(10,6), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> Collixstrato { get; set; }
        
        /// <summary>
        /// Table Column Confezioni per collo: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Confxcollo { get; set; }
        
        /// <summary>
        /// Table Column Ditta (CG18): (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal DittaCg18 { get; set; }
        
        /// <summary>
        /// Table Column Confezione di riferimento: (tinyint, not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgConfpref { get; set; }
        
        /// <summary>
        /// Table Column Chiave Unica Tabelle Ditta (CG99): (decimal(10,6), null)
        /// Foreign key table: TS_Ditte
        /// Foreign key column: IdmediaCG99
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> IdmediaCg99 { get; set; }
        
        /// <summary>
        /// Table Column Larghezza: (decimal(11,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Largh { get; set; }
        
        /// <summary>
        /// Table Column Larghezza collo: (decimal(11,6), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> Larghcollo { get; set; }
        
        /// <summary>
        /// Table Column Opzione_int-Confez. Art (MG5F): nvarchar(max)
        /// Foreign key table: [MG_TabelleModulo.DatiArticoli]
        /// Foreign key column: [OpzioneMG5F]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string OpzioneMg5e { get; set; }
        
        /// <summary>
        /// Table Column Peso lordo: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Pesol { get; set; }
        
        /// <summary>
        /// Table Column Peso netto: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Peson { get; set; }
        
        /// <summary>
        /// Table Column Profondità: (decimal(11,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Prof { get; set; }
        
        /// <summary>
        /// Table Column Profondità collo: (decimal(11,6), null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> Profcollo { get; set; }
        
        /// <summary>
        /// Table Column Pezzi per confezione: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Pzconf { get; set; }
        
        /// <summary>
        /// Table Column Unità di misura capacità: nvarchar(max)
        /// Foreign key table: [CG_TabelleModulo.UnitadiMisura]
        /// Foreign key column: [codice]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Umcapac { get; set; }
        
        /// <summary>
        /// Table Column Unità di misura dimensioni: nvarchar(max)
        /// Foreign key table: [CG_TabelleModulo.UnitadiMisura]
        /// Foreign key column: [codice]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Umdimen { get; set; }
        
        /// <summary>
        /// Table Column Unità di misura peso: nvarchar(max)
        /// Foreign key table: [CG_TabelleModulo.UnitadiMisura]
        /// Foreign key column: [codice]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Umpeso { get; set; }
        
        /// <summary>
        /// Table Column Unità di misura volume: nvarchar(max)
        /// Foreign key table: [CG_TabelleModulo.UnitadiMisura]
        /// Foreign key column: [codice]
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Umvolume { get; set; }
        
        /// <summary>
        /// Table Column Volume: (decimal(10,6), not null)
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Volume { get; set; }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public ConfezioneMGDTO ConfezioneMG { get; set; }
    }
}
