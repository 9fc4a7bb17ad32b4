/*
 * Declares SottoCategoriaMGDTO, a namespace-free BaseDTO data contract holding four code and
 * description strings plus two decimals. The decimals read as zero when missing.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;



namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class SottoCategoriaMGDTO : BaseDTO
    {

        [DataMember]
        public string CategMg11 { get; set; }

        [DataMember]
        public string Descrsottocat { get; set; }

        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public string MacrocatMg11 { get; set; }

        [DataMember]
        public string Sottcat { get; set; }

        [DataMember]
        public decimal TipocfMg11 { get; set; }


    }

}
