/*
 * Carries one Sede record as a data contract. DittaCg18 and Codice are non-nullable decimals, so
 * both are always emitted, as 0 if never set.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class SedeCODTO : BaseDTO
	{
		public SedeCODTO()
		{
		}

		[DataMember]
		public decimal DittaCg18 { get; set; }

		[DataMember]
		public decimal Codice { get; set; }

		[DataMember]
		public string Descr { get; set; }
	}
}
