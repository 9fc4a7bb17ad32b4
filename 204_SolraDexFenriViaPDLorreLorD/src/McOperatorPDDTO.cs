using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.PD_LorreLor.DTO
{
    /// <summary>
    /// An operator of the production floor (PLVW_OPERATORI).
    /// The properties carry the entity's names, which the module's profile maps both ways.
    /// </summary>
    [DataContract(Namespace = "")]
    public class McOperatorPDDTO : BaseDTO
    {
        [DataMember]
        public decimal Azienda { get; set; }

        [DataMember]
        public string Nome { get; set; }

        [DataMember]
        public string Operatore { get; set; }

        [DataMember]
        public string Qualifica { get; set; }

        [DataMember]
        public int Valenza { get; set; }
    }
}
