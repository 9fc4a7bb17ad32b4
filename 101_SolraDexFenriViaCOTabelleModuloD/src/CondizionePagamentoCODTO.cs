/*
 * Carries a CondizionePagamento pair, CodPag and Descr, as two strings that may be null or empty.
 * Nothing here validates them.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class CondizionePagamentoCODTO : BaseDTO
	{
		public CondizionePagamentoCODTO()
		{
		}

		[DataMember]
		public string CodPag { get; set; }

		[DataMember]
		public string Descr { get; set; }
	}
}
