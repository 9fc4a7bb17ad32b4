using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The order data of a document line (DO31_DOCCORPOORD).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoRigaOrdineMGDTO : BaseDTO
	{
		[DataMember]
		public string CodPiano { get; set; }

		[DataMember]
		public string CodTraclegdb { get; set; }

		[DataMember]
		public string CodTraclegwbs { get; set; }

		[DataMember]
		public decimal Collicons { get; set; }

		[DataMember]
		public decimal? Collitrasfddtcl { get; set; }

		[DataMember]
		public decimal? Collitrasfp { get; set; }

		[DataMember]
		public decimal? ContpcarPd79 { get; set; }

		[DataMember]
		public System.DateTime? Datacons { get; set; }

		[DataMember]
		public System.DateTime? Dataconsint { get; set; }

		[DataMember]
		public System.DateTime? Dataconsorig { get; set; }

		[DataMember]
		public System.DateTime? Datafineoap { get; set; }

		[DataMember]
		public System.DateTime? Datainizlav { get; set; }

		[DataMember]
		public System.DateTime? Datainizoap { get; set; }

		[DataMember]
		public System.DateTime? Datalancio { get; set; }

		[DataMember]
		public System.DateTime? Datapianif { get; set; }

		[DataMember]
		public byte FlgConsconf { get; set; }

		[DataMember]
		public byte FlgNoevasparz { get; set; }

		[DataMember]
		public byte FlgNonpiuev { get; set; }

		[DataMember]
		public byte FlgNosugg { get; set; }

		[DataMember]
		public byte FlgRicpreev { get; set; }

		[DataMember]
		public byte FlgSospriga { get; set; }

		[DataMember]
		public decimal? Ggtollercons { get; set; }

		[DataMember]
		public byte IndEvasdescsp { get; set; }

		[DataMember]
		public byte IndStatocons { get; set; }

		[DataMember]
		public byte IndStatodescsp { get; set; }

		[DataMember]
		public decimal? Numpiano { get; set; }

		[DataMember]
		public decimal? NumpropPd39 { get; set; }

		[DataMember]
		public decimal? ProgRigpiaPd80 { get; set; }

		[DataMember]
		public decimal Qta1cons { get; set; }

		[DataMember]
		public decimal Qta1lanc { get; set; }

		[DataMember]
		public decimal Qta1prel { get; set; }

		[DataMember]
		public decimal? Qta1trasfddtcl { get; set; }

		[DataMember]
		public decimal? Qta1trasfp { get; set; }

		[DataMember]
		public decimal Qta2cons { get; set; }

		[DataMember]
		public decimal Qta2lanc { get; set; }

		[DataMember]
		public decimal Qta2prel { get; set; }

		[DataMember]
		public decimal? Qta2trasfddtcl { get; set; }

		[DataMember]
		public decimal? Qta2trasfp { get; set; }

		[DataMember]
		public decimal Valorecons { get; set; }
	}
}
