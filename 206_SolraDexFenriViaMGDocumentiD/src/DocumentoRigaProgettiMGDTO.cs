using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The project data of a document line (DO41_DOCCORPOPROGE).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoRigaProgettiMGDTO : BaseDTO
	{
		[DataMember]
		public string AttivitaPd0d { get; set; }

		[DataMember]
		public string CodCommessa { get; set; }

		[DataMember]
		public string CodDipPd06 { get; set; }

		[DataMember]
		public string CodProgcol { get; set; }

		[DataMember]
		public string CodProgetto { get; set; }

		[DataMember]
		public decimal? CodScommessa { get; set; }

		[DataMember]
		public decimal? CodSprogcol { get; set; }

		[DataMember]
		public decimal? CodSprogetto { get; set; }

		[DataMember]
		public int? IdartepuVc02 { get; set; }

		[DataMember]
		public int? IdattrezzaturaVc02 { get; set; }

		[DataMember]
		public decimal? Idmedia { get; set; }

		[DataMember]
		public string NodoPd0c { get; set; }

		[DataMember]
		public string NodorifcolPd0c { get; set; }

		[DataMember]
		public string NodorifPd0c { get; set; }

		[DataMember]
		public string SpesaPd64 { get; set; }
	}
}
