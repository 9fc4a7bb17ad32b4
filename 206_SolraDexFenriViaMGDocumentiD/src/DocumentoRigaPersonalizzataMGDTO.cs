using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The custom data of a document line (DO35_DOCCORPOPERS).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoRigaPersonalizzataMGDTO : BaseDTO
	{
		[DataMember]
		public string Alfpers1 { get; set; }

		[DataMember]
		public string Alfpers10 { get; set; }

		[DataMember]
		public string Alfpers11 { get; set; }

		[DataMember]
		public string Alfpers12 { get; set; }

		[DataMember]
		public string Alfpers2 { get; set; }

		[DataMember]
		public string Alfpers3 { get; set; }

		[DataMember]
		public string Alfpers4 { get; set; }

		[DataMember]
		public string Alfpers5 { get; set; }

		[DataMember]
		public string Alfpers6 { get; set; }

		[DataMember]
		public string Alfpers7 { get; set; }

		[DataMember]
		public string Alfpers8 { get; set; }

		[DataMember]
		public string Alfpers9 { get; set; }

		[DataMember]
		public System.DateTime? Datapers1 { get; set; }

		[DataMember]
		public System.DateTime? Datapers2 { get; set; }

		[DataMember]
		public System.DateTime? Datapers3 { get; set; }

		[DataMember]
		public System.DateTime? Datapers4 { get; set; }

		[DataMember]
		public System.DateTime? Datapers5 { get; set; }

		[DataMember]
		public System.DateTime? Datapers6 { get; set; }

		[DataMember]
		public decimal? FlgPers1 { get; set; }

		[DataMember]
		public decimal? FlgPers2 { get; set; }

		[DataMember]
		public decimal? FlgPers3 { get; set; }

		[DataMember]
		public decimal? FlgPers4 { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public decimal? IndPers1 { get; set; }

		[DataMember]
		public decimal? IndPers2 { get; set; }

		[DataMember]
		public decimal? Numpers1 { get; set; }

		[DataMember]
		public decimal? Numpers10 { get; set; }

		[DataMember]
		public decimal? Numpers11 { get; set; }

		[DataMember]
		public decimal? Numpers12 { get; set; }

		[DataMember]
		public decimal? Numpers2 { get; set; }

		[DataMember]
		public decimal? Numpers3 { get; set; }

		[DataMember]
		public decimal? Numpers4 { get; set; }

		[DataMember]
		public decimal? Numpers5 { get; set; }

		[DataMember]
		public decimal? Numpers6 { get; set; }

		[DataMember]
		public decimal? Numpers7 { get; set; }

		[DataMember]
		public decimal? Numpers8 { get; set; }

		[DataMember]
		public decimal? Numpers9 { get; set; }

		[DataMember]
		public decimal Prog { get; set; }
	}
}
