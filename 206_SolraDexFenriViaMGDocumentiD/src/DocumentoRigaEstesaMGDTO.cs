using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The extended data of a document line (DO36_DOCCORPOEST).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoRigaEstesaMGDTO : BaseDTO
	{
		[DataMember]
		public string Alfst1 { get; set; }

		[DataMember]
		public string Alfst10 { get; set; }

		[DataMember]
		public string Alfst11 { get; set; }

		[DataMember]
		public string Alfst12 { get; set; }

		[DataMember]
		public string Alfst2 { get; set; }

		[DataMember]
		public string Alfst3 { get; set; }

		[DataMember]
		public string Alfst4 { get; set; }

		[DataMember]
		public string Alfst5 { get; set; }

		[DataMember]
		public string Alfst6 { get; set; }

		[DataMember]
		public string Alfst7 { get; set; }

		[DataMember]
		public string Alfst8 { get; set; }

		[DataMember]
		public string Alfst9 { get; set; }

		[DataMember]
		public System.DateTime? Datast1 { get; set; }

		[DataMember]
		public System.DateTime? Datast2 { get; set; }

		[DataMember]
		public System.DateTime? Datast3 { get; set; }

		[DataMember]
		public System.DateTime? Datast4 { get; set; }

		[DataMember]
		public System.DateTime? Datast5 { get; set; }

		[DataMember]
		public System.DateTime? Datast6 { get; set; }

		[DataMember]
		public decimal? FlgSt1 { get; set; }

		[DataMember]
		public decimal? FlgSt2 { get; set; }

		[DataMember]
		public decimal? FlgSt3 { get; set; }

		[DataMember]
		public decimal? FlgSt4 { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public decimal? IndSt1 { get; set; }

		[DataMember]
		public decimal? IndSt2 { get; set; }

		[DataMember]
		public decimal? Numst1 { get; set; }

		[DataMember]
		public decimal? Numst10 { get; set; }

		[DataMember]
		public decimal? Numst11 { get; set; }

		[DataMember]
		public decimal? Numst12 { get; set; }

		[DataMember]
		public decimal? Numst2 { get; set; }

		[DataMember]
		public decimal? Numst3 { get; set; }

		[DataMember]
		public decimal? Numst4 { get; set; }

		[DataMember]
		public decimal? Numst5 { get; set; }

		[DataMember]
		public decimal? Numst6 { get; set; }

		[DataMember]
		public decimal? Numst7 { get; set; }

		[DataMember]
		public decimal? Numst8 { get; set; }

		[DataMember]
		public decimal? Numst9 { get; set; }

		[DataMember]
		public decimal Prog { get; set; }
	}
}
