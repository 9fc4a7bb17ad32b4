using SolraDex.AlyCE.Services.Common.DTO;
using System.Runtime.Serialization;

namespace SolraDex.FenriVia.LI_TabelleModulo.DTO
{
    #region ListinoArticoloLIDTO


    /// <summary>	
    /// Applicazione: Listini
    /// Creazione service LISTINO_ARTICOLO
    /// </summary>	
    [DataContract(Namespace = "")]
    public class ListinoArticoloLIDTO : SolraDex.AlyCE.Services.Common.DTO.BaseDTO
    {
        /// <summary>
        /// The price list's number.
        /// </summary>
        [DataMember]
        public decimal Numlist { get; set; }

        /// <summary>
        /// The article.
        /// </summary>
        [DataMember]
        public string CodArtMg66 { get; set; }

        [DataMember]
        public string OpzioneMg5e { get; set; }

        /// <summary>
        /// The warehouse; a single blank for every warehouse.
        /// </summary>
        [DataMember]
        public string DeposMg58 { get; set; }

        /// <summary>
        /// The first day of validity.
        /// </summary>
        [DataMember]
        public System.DateTime Datainizioval { get; set; }

        /// <summary>
        /// The last day of validity.
        /// </summary>
        [DataMember]
        public System.DateTime Datafineval { get; set; }

        [DataMember]
        public decimal FlgVendacq { get; set; }

        [DataMember]
        public decimal FlgUsodecor { get; set; }

        [DataMember]
        public decimal IndTipolis { get; set; }

        /// <summary>
        /// The price.
        /// </summary>
        [DataMember]
        public decimal? Prezzo { get; set; }
    }
    #endregion // ListinoArticoloLIDTO


}
