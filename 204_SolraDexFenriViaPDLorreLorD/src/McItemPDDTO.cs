using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.PD_LorreLor.DTO
{
    /// <summary>
    /// An item with its variant and unit of measure, as the MES sees it (PLVW_ARTICOLI).
    /// The properties carry the entity's names, which the module's profile maps both ways.
    /// </summary>
    [DataContract(Namespace = "")]
    public class McItemPDDTO : BaseDTO
    {
        [DataMember]
        public string Articolo { get; set; }

        [DataMember]
        public decimal Azienda { get; set; }

        [DataMember]
        public string Deposito { get; set; }

        [DataMember]
        public string Descrizione { get; set; }

        [DataMember]
        public decimal? QtaMovimentazione { get; set; }

        [DataMember]
        public int? TipoProdotto { get; set; }

        [DataMember]
        public decimal TracciabileLotti { get; set; }

        [DataMember]
        public decimal TracciabileSernum { get; set; }

        [DataMember]
        public string Um { get; set; }

        [DataMember]
        public byte UmPrincipale { get; set; }

        [DataMember]
        public string Variante { get; set; }
    }
}
