using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// An agent of a document (DO29_DOCTESAGENTI).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoTestataAgentiMGDTO : BaseDTO
	{
		[DataMember]
		public string CodiceAgente { get; set; }

		[DataMember]
		public decimal FlgAgerifer { get; set; }

		[DataMember]
		public int IdagenteMg17 { get; set; }

		[DataMember]
		public decimal? IndModcalc { get; set; }

		[DataMember]
		public decimal? IndRegprov { get; set; }

		[DataMember]
		public decimal Perprov { get; set; }
	}
}
