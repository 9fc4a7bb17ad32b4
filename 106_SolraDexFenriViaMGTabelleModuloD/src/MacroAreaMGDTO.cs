/*
 * Declares MacroAreaMGDTO, a namespace-free BaseDTO data contract. Its two decimal members read as
 * zero when their elements are absent.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;



namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class MacroAreaMGDTO : BaseDTO
    {

        [DataMember]
        public string CodiceMacroarea { get; set; }

        [DataMember]
        public string Descrmacroar { get; set; }

        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public decimal Tipocf { get; set; }


    }

}
