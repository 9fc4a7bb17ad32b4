/*
 * Declares SottoFamigliaMGDTO, a namespace-free BaseDTO data contract carrying CodFamMg53 next to
 * its own code. Only IdmediaCg99 can be null among its non-string members.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;



namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class SottoFamigliaMGDTO : BaseDTO
    {

        [DataMember]
        public string CodFamMg53 { get; set; }

        [DataMember]
        public string CodSfam { get; set; }

        [DataMember]
        public string Descrsfam { get; set; }

        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public decimal? IdmediaCg99 { get; set; }

        [DataMember]
        public int Idprov { get; set; }


    }

}
