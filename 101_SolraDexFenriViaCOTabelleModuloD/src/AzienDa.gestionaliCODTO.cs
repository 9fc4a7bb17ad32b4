/*
 * Declares BancaCODTO, a data contract pairing a non-nullable decimal CodiceBanca, sent as 0 when
 * unset, with a Descr string.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class BancaCODTO : BaseDTO
	{
		public BancaCODTO()
		{
		}

		[DataMember]
		public decimal CodiceBanca { get; set; }

		[DataMember]
		public string Descr { get; set; }
	}
}
