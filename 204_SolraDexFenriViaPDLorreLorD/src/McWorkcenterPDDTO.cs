using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.PD_LorreLor.DTO
{
    /// <summary>
    /// A work centre with its department (PLVW_CENTRI).
    /// The properties carry the entity's names, which the module's profile maps both ways.
    /// </summary>
    [DataContract(Namespace = "")]
    public class McWorkcenterPDDTO : BaseDTO
    {
        [DataMember]
        public decimal Azienda { get; set; }

        [DataMember]
        public string Centro { get; set; }

        [DataMember]
        public string Descrizione { get; set; }

        [DataMember]
        public string Reparto { get; set; }

        [DataMember]
        public int Valenza { get; set; }
    }
}
