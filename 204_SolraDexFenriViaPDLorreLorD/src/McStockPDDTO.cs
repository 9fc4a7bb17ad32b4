using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.PD_LorreLor.DTO
{
    /// <summary>
    /// The stock of an item variant in a warehouse (PLVW_GIACENZE).
    /// The properties carry the entity's names, which the module's profile maps both ways.
    /// </summary>
    [DataContract(Namespace = "")]
    public class McStockPDDTO : BaseDTO
    {
        [DataMember]
        public string Articolo { get; set; }

        [DataMember]
        public decimal Azienda { get; set; }

        [DataMember]
        public decimal? Giacenza { get; set; }

        [DataMember]
        public string Magazzino { get; set; }

        [DataMember]
        public string Variante { get; set; }
    }
}
