/*
 * Declares GruppoArticoliMGDTO, a namespace-free data contract over BaseDTO that carries its own
 * code and description alongside two other code strings.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;



namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class GruppoArticoliMGDTO : BaseDTO
    {

        /// <summary>
        /// CodFamMg53 and CodSfamMg54 are plain strings. Nothing in this type validates them or
        /// links them to another contract.
        /// </summary>
        [DataMember]
        public string CodFamMg53 { get; set; }

        [DataMember]
        public string CodGruppo { get; set; }

        [DataMember]
        public string CodSfamMg54 { get; set; }

        [DataMember]
        public string Descrgruppo { get; set; }

        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public decimal? IdmediaCg99 { get; set; }

        [DataMember]
        public int Idprov { get; set; }


    }

}
