using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.PD_LorreLor.DTO
{
    /// <summary>
    /// A department of the production floor (PLVW_REPARTI).
    /// The properties carry the entity's names, which the module's profile maps both ways.
    /// </summary>
    [DataContract(Namespace = "")]
    public class McDepartmentPDDTO : BaseDTO
    {
        [DataMember]
        public decimal Azienda { get; set; }

        [DataMember]
        public string Descrizione { get; set; }

        [DataMember]
        public string Reparto { get; set; }

        [DataMember]
        public int Valenza { get; set; }
    }
}
