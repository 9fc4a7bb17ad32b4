using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The cost-accounting data of a document line (DO53_DOCCORPOCOIN).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoRigaCOINMGDTO : BaseDTO
	{
		[DataMember]
		public string ContodestPc03 { get; set; }

		[DataMember]
		public string ContoorigPc03 { get; set; }

		[DataMember]
		public decimal FlgEsclriga { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public decimal? PdcdestPc01 { get; set; }

		[DataMember]
		public decimal? PdcorigPc01 { get; set; }

		[DataMember]
		public decimal? PdcvdsdestPc01 { get; set; }

		[DataMember]
		public decimal? PdcvdsorigPc01 { get; set; }

		[DataMember]
		public string VdsdestPc03 { get; set; }

		[DataMember]
		public string VdsorigPc03 { get; set; }
	}
}
