using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The accruals of a document header (DO23_DOCTESTARATEI).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoTestataRateiMGDTO : BaseDTO
	{
		[DataMember]
		public System.DateTime? Adatacomp { get; set; }

		[DataMember]
		public string Contopar { get; set; }

		[DataMember]
		public System.DateTime? Dadatacomp { get; set; }

		[DataMember]
		public System.DateTime? Datacompivaman { get; set; }

		[DataMember]
		public System.DateTime? Dataregesinc { get; set; }

		[DataMember]
		public System.DateTime? Dataregesprec { get; set; }

		[DataMember]
		public decimal FlgDaav { get; set; }

		[DataMember]
		public decimal FlgDisatcoge { get; set; }

		[DataMember]
		public decimal IndTipocomp { get; set; }
	}
}
