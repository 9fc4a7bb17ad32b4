/*
 * Carries one StatoEstero entry, also nested in AnagraficaGeneraleCODTO. Codice is a decimal sent
 * as 0 when unset, and CodIso and Descr are strings.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class StatoEsteroCODTO :  BaseDTO
	{
		public StatoEsteroCODTO()
		{
		}

		[DataMember]
		public decimal Codice { get; set; }

		[DataMember]
		public string Descr { get; set; }

		[DataMember]
		public string CodIso { get; set; }
	}
}
