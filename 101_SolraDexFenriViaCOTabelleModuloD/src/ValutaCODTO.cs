/*
 * Carries a Valuta pair of string Codice and Descr. Unlike in SedeCODTO, its Codice is text, not a
 * number.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class ValutaCODTO : BaseDTO
	{
		public ValutaCODTO()
		{
		}

		[DataMember]
		public string Codice { get; set; }

		[DataMember]
		public string Descr { get; set; }
	}
}
