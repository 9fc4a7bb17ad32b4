/*
 * Carries one commessa record through data-contract serialization as three members plus whatever
 * BaseDTO adds, with no XML namespace.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;
namespace SolraDex.FenriVia.PD_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class CommessaPDDTO : BaseDTO
    {

        [DataMember]
        public string CodCommessa { get; set; }

        [DataMember]
        public decimal CodSotcomm { get; set; }

        [DataMember]
        public string Descr { get; set; }
    }
}
