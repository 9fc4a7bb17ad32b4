using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// A commission of a document line (DO32_DOCCORPOPROV).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoRigaProvvigioniMGDTO : BaseDTO
	{
		[DataMember]
		public string CodiceAgente { get; set; }

		[DataMember]
		public decimal FlgVarprov { get; set; }

		[DataMember]
		public int IdagenteMg17 { get; set; }

		[DataMember]
		public decimal Imponprov { get; set; }

		[DataMember]
		public decimal ImponprovVal { get; set; }

		[DataMember]
		public decimal Imporprov { get; set; }

		[DataMember]
		public decimal ImporprovVal { get; set; }

		[DataMember]
		public decimal IndRegprov { get; set; }

		[DataMember]
		public decimal Percprov { get; set; }
	}
}
