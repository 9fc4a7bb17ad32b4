using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// A document that a header refers to (DO12_DOCTESTARIF).
	/// </summary>
	[DataContract(Namespace = "")]
	public class HeadingReferenceDocumentMGDTO : BaseDTO
	{
		[DataMember]
		public System.DateTime? Datansconf { get; set; }

		[DataMember]
		public System.DateTime? Datansdoc { get; set; }

		[DataMember]
		public System.DateTime? Datavsconf { get; set; }

		[DataMember]
		public System.DateTime? Datavsdoc { get; set; }

		[DataMember]
		public System.DateTime? Fedatadoc { get; set; }

		[DataMember]
		public string Feiddoc { get; set; }

		[DataMember]
		public string Feidsoggetto { get; set; }

		[DataMember]
		public decimal? FlgNsdocbis { get; set; }

		[DataMember]
		public decimal IndStipodoc { get; set; }

		[DataMember]
		public decimal IndTipodoc { get; set; }

		[DataMember]
		public string Notensdoc { get; set; }

		[DataMember]
		public string Notevsdoc { get; set; }

		[DataMember]
		public decimal? Numnsdoc { get; set; }

		[DataMember]
		public string Numvsdoc { get; set; }

		[DataMember]
		public decimal ProgRif { get; set; }

		[DataMember]
		public string Rifnsdoc { get; set; }

		[DataMember]
		public string Rifvsdoc { get; set; }

		[DataMember]
		public string Seznsdoc { get; set; }
	}
}
