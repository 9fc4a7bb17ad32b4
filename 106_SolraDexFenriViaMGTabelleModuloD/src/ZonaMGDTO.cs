/*
 * Declares ZonaMGDTO, a namespace-free BaseDTO data contract with four strings and two decimals.
 * The decimals default to zero when their elements are absent on input.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;



namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class ZonaMGDTO : BaseDTO
    {

        [DataMember]
        public string AreaMGMg08 { get; set; }

        [DataMember]
        public string CodiceZona { get; set; }

        [DataMember]
        public string Descrzona { get; set; }

        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public string MacroareaMg08 { get; set; }

        [DataMember]
        public decimal TipocfMg08 { get; set; }


    }

}
