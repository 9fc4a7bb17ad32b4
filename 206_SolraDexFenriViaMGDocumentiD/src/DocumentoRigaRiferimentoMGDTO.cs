using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// A document that a line refers to (DO33_DOCCORPORIF).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoRigaRiferimentoMGDTO : BaseDTO
	{
		[DataMember]
		public decimal? Collimov { get; set; }

		[DataMember]
		public System.DateTime? Datansconf { get; set; }

		[DataMember]
		public System.DateTime? Datansdoc { get; set; }

		[DataMember]
		public System.DateTime? Datavsconf { get; set; }

		[DataMember]
		public System.DateTime? Datavsdoc { get; set; }

		[DataMember]
		public decimal? FasePd12 { get; set; }

		[DataMember]
		public decimal FlgAggprescvar { get; set; }

		[DataMember]
		public byte FlgAggqtatrasf { get; set; }

		[DataMember]
		public decimal FlgNonpiuevpdc { get; set; }

		[DataMember]
		public decimal? FlgNsdocbis { get; set; }

		[DataMember]
		public byte FlgStornoqtaval { get; set; }

		[DataMember]
		public decimal IndAggdocorigine { get; set; }

		[DataMember]
		public byte? IndQtaordres { get; set; }

		[DataMember]
		public byte IndStipodoc { get; set; }

		[DataMember]
		public byte IndTipodoc { get; set; }

		[DataMember]
		public string Notensdoc { get; set; }

		[DataMember]
		public string Notevsdoc { get; set; }

		[DataMember]
		public decimal? Numnsdoc { get; set; }

		[DataMember]
		public string NumregpadreCo99 { get; set; }

		[DataMember]
		public string NumregrifCo99 { get; set; }

		[DataMember]
		public string Numvsdoc { get; set; }

		[DataMember]
		public decimal? ProgPdcDo65 { get; set; }

		[DataMember]
		public decimal? ProgPdcrifDo65 { get; set; }

		[DataMember]
		public decimal ProgRif { get; set; }

		[DataMember]
		public decimal? ProgRigapadreDo30 { get; set; }

		[DataMember]
		public decimal? ProgRigarifDo30 { get; set; }

		[DataMember]
		public decimal? Qta1mov { get; set; }

		[DataMember]
		public decimal? Qta2mov { get; set; }

		[DataMember]
		public string Rifnsdoc { get; set; }

		[DataMember]
		public string Rifvsdoc { get; set; }

		[DataMember]
		public decimal? Seqfase { get; set; }

		[DataMember]
		public string Seznsdoc { get; set; }

		[DataMember]
		public decimal? Valoremov { get; set; }
	}
}
