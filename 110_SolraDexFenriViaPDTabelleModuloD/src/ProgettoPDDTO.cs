/*
 * Holds one project record for data-contract serialization. It nests its nodes as a NodoPDDTO
 * array and its type as a TipoProgettoPDDTO, so one serialized project carries both.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;
namespace SolraDex.FenriVia.PD_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class ProgettoPDDTO : BaseDTO
    {

        [DataMember]
        public string CodCausalePd61 { get; set; }

        [DataMember]
        public decimal? CodCliCg44 { get; set; }

        [DataMember]
        public string CodDestinMg22 { get; set; }

        [DataMember]
        public string CodiceivaCg28 { get; set; }

        [DataMember]
        public string CodProg { get; set; }

        [DataMember]
        public string Descrprog { get; set; }

        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public string RagsocCg16 { get; set; }

        [DataMember]
        public decimal? Tipoprog { get; set; }

        /// <summary>
        /// An unset Nodi stays null and is written as nil, not as an empty array.
        /// </summary>
        [DataMember]
        public NodoPDDTO[] Nodi { get; set; }

        [DataMember]
        public TipoProgettoPDDTO TipoPd { get; set; }
    }
}
