/*
 * Declares MarcaMGDTO, a namespace-free BaseDTO data contract. Only IdmediaCg99 is nullable; the
 * other non-string members default to zero.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;



namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class MarcaMGDTO : BaseDTO
    {

        [DataMember]
        public string CodMarca { get; set; }

        [DataMember]
        public string Descrmarca { get; set; }

        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public decimal? IdmediaCg99 { get; set; }

        [DataMember]
        public int Idprov { get; set; }


    }

}
