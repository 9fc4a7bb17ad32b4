/*
 * Declares SottoGruppoArticoliMGDTO, a namespace-free BaseDTO data contract with five string
 * members.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;



namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class SottoGruppoArticoliMGDTO : BaseDTO
    {

        /// <summary>
        /// These three code strings are carried as-is with no checks in this type. IdmediaCg99
        /// below is the only nullable number.
        /// </summary>
        [DataMember]
        public string CodFamMg53 { get; set; }

        [DataMember]
        public string CodGruppoMg55 { get; set; }

        [DataMember]
        public string CodSfamMg54 { get; set; }

        [DataMember]
        public string CodSgruppo { get; set; }

        [DataMember]
        public string Descrsgruppo { get; set; }

        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public decimal? IdmediaCg99 { get; set; }

        [DataMember]
        public int Idprov { get; set; }


    }

}
