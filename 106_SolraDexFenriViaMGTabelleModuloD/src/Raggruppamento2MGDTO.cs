/*
 * Declares Raggruppamento2MGDTO, shaped like Raggruppamento1MGDTO but with 2-suffixed code and
 * description names, so its serialized elements differ from the sibling contracts.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;



namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class Raggruppamento2MGDTO : BaseDTO
    {

        [DataMember]
        public string CodRaggrcf2 { get; set; }

        [DataMember]
        public string Descraggrcf2 { get; set; }

        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public decimal? IdmediaCg99 { get; set; }

        [DataMember]
        public int Idprov { get; set; }

        [DataMember]
        public decimal Tipocf { get; set; }


    }

}
