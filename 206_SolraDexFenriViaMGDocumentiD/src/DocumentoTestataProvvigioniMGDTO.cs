using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// A commission of a document header (DO21_DOCTESTAPROV).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoTestataProvvigioniMGDTO : BaseDTO
	{
		[DataMember]
		public decimal? AnnoPa23 { get; set; }

		[DataMember]
		public string CodiceAgente { get; set; }

		[DataMember]
		public decimal? FlgPers { get; set; }

		[DataMember]
		public decimal? FlgProvsosp { get; set; }

		[DataMember]
		public decimal FlgProvvar { get; set; }

		[DataMember]
		public decimal? FlgSt { get; set; }

		[DataMember]
		public decimal? FlgStarcred { get; set; }

		[DataMember]
		public decimal FlgStenas { get; set; }

		[DataMember]
		public int IdagenteMg17 { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public decimal Imponprov { get; set; }

		[DataMember]
		public decimal ImponprovVal { get; set; }

		[DataMember]
		public decimal Imporprov { get; set; }

		[DataMember]
		public decimal ImporprovVal { get; set; }

		[DataMember]
		public decimal? IndPers { get; set; }

		[DataMember]
		public decimal? IndSt { get; set; }

		[DataMember]
		public decimal IndTipomov { get; set; }

		[DataMember]
		public string Noteprov { get; set; }

		[DataMember]
		public decimal Provmedia { get; set; }

		[DataMember]
		public decimal? TrimestrePa23 { get; set; }
	}
}
