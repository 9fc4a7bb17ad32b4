using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The accompanying (transport) data of a document (DO14_DOCDATIACC).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoDatiAccompagnamentoMGDTO : BaseDTO
	{
		[DataMember]
		public string CodAspettoMg99 { get; set; }

		[DataMember]
		public string CodCautraspMg13 { get; set; }

		[DataMember]
		public string CodImballoMg95 { get; set; }

		[DataMember]
		public string CodPortoMg91 { get; set; }

		[DataMember]
		public string CodTipospedMg93 { get; set; }

		[DataMember]
		public System.DateTime? Datainiztrasp { get; set; }

		[DataMember]
		public System.DateTime? Dataritvet1 { get; set; }

		[DataMember]
		public System.DateTime? Dataritvet2 { get; set; }

		[DataMember]
		public string Descaspetto { get; set; }

		[DataMember]
		public string Descrlettint { get; set; }

		[DataMember]
		public decimal? Orainiziotrasp { get; set; }

		[DataMember]
		public decimal? Oraritvet1 { get; set; }

		[DataMember]
		public decimal? Oraritvet2 { get; set; }

		[DataMember]
		public decimal? Pesolordo { get; set; }

		[DataMember]
		public decimal? Pesonetto { get; set; }

		[DataMember]
		public string SpedizMg15 { get; set; }

		[DataMember]
		public string Targarim1 { get; set; }

		[DataMember]
		public string Targarim2 { get; set; }

		[DataMember]
		public string Targavet1 { get; set; }

		[DataMember]
		public string Targavet2 { get; set; }

		[DataMember]
		public decimal? Totcolli { get; set; }

		[DataMember]
		public string Umpeso { get; set; }

		[DataMember]
		public string Umvolume { get; set; }

		[DataMember]
		public string Vettore1Mg14 { get; set; }

		[DataMember]
		public string Vettore2Mg14 { get; set; }

		[DataMember]
		public decimal? Volume { get; set; }
	}
}
