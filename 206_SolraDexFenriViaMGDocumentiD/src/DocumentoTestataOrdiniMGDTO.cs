using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The order data of a document header (DO18_DOCTESORD).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoTestataOrdiniMGDTO : BaseDTO
	{
		[DataMember]
		public System.DateTime? Datacons { get; set; }

		[DataMember]
		public System.DateTime? Dataconsint { get; set; }

		[DataMember]
		public System.DateTime? Dataconsorig { get; set; }

		[DataMember]
		public byte FlgConfrit { get; set; }

		[DataMember]
		public byte FlgEvastot { get; set; }

		[DataMember]
		public byte FlgNoevasparz { get; set; }

		[DataMember]
		public byte FlgNonann { get; set; }

		[DataMember]
		public byte FlgNonpiuev { get; set; }

		[DataMember]
		public byte FlgRicpreev { get; set; }

		[DataMember]
		public decimal? Ggtollercons { get; set; }

		[DataMember]
		public decimal Priorita { get; set; }

		[DataMember]
		public decimal Tipoinoltro { get; set; }

		[DataMember]
		public decimal Tipoordine { get; set; }
	}
}
