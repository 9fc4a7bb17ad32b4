using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The accruals of a document line (DO42_DOCCORPORATEI).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoRigaRateiMGDTO : BaseDTO
	{
		[DataMember]
		public System.DateTime? Adatacomp { get; set; }

		[DataMember]
		public decimal? CodBeneusato { get; set; }

		[DataMember]
		public string ContoparCg24 { get; set; }

		[DataMember]
		public System.DateTime? Dadatacomp { get; set; }

		[DataMember]
		public System.DateTime? Dataregesinc { get; set; }

		[DataMember]
		public System.DateTime? Dataregesprec { get; set; }

		[DataMember]
		public decimal FlgDaav { get; set; }

		[DataMember]
		public decimal FlgDisatcoge { get; set; }

		[DataMember]
		public decimal? Importo { get; set; }

		[DataMember]
		public decimal? Imprettcostobu { get; set; }

		[DataMember]
		public decimal? ImprettcostobuVal { get; set; }

		[DataMember]
		public decimal IndTipocomp { get; set; }

		[DataMember]
		public decimal IndTipomovbu { get; set; }

		[DataMember]
		public decimal? Percforf { get; set; }
	}
}
