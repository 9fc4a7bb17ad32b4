/*
 * Carries one AnagraficaIntermedio record as a data contract: a Descr string, an optional
 * IdmediaCg99 and four non-nullable decimal codes that serialize as 0 when unset.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class AnagraficaIntermedioCODTO : BaseDTO
	{
		public AnagraficaIntermedioCODTO()
		{
		}

		[DataMember]
		public string Descr { get; set; }

		[DataMember]
		public decimal DittaCg18 { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public decimal Idprov { get; set; }

		[DataMember]
		public decimal Intermedio { get; set; }

		[DataMember]
		public decimal Tipocf { get; set; }
	}
}
