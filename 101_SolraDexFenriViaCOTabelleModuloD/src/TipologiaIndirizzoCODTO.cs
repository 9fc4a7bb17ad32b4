/*
 * Serves as one element of IndirizzoCODTO.TipologieIndirizzi. IdCg1j and Tipo are non-nullable
 * ints, emitted as 0 when never set.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class TipologiaIndirizzoCODTO : BaseDTO
	{
		public TipologiaIndirizzoCODTO()
		{
		}

		[DataMember]
		public int IdCg1j { get; set; }

		[DataMember]
		public int Tipo { get; set; }
	}
}
