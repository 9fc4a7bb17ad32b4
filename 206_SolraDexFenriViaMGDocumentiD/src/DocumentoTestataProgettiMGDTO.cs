using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The project data of a document header (DO24_DOCTESTAPROGE).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoTestataProgettiMGDTO : BaseDTO
	{
		[DataMember]
		public int? CausmgoMgfo { get; set; }

		[DataMember]
		public string CodCommessa { get; set; }

		[DataMember]
		public string CodDipPd06 { get; set; }

		[DataMember]
		public string CodProgcol { get; set; }

		[DataMember]
		public string CodProgetto { get; set; }

		[DataMember]
		public decimal? CodScommessa { get; set; }

		[DataMember]
		public decimal? CodSprogcol { get; set; }

		[DataMember]
		public decimal? CodSprogetto { get; set; }

		[DataMember]
		public string NodorifcolPd0c { get; set; }

		[DataMember]
		public string NodorifPd0c { get; set; }
	}
}
