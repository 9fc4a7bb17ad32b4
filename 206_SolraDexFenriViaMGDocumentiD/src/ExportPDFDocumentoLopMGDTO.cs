using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO.Jobs
{
	/// <summary>
	/// The request of the long operation that exports a document as PDF.
	/// </summary>
	[DataContract(Namespace = "")]
	public class ExportPDFDocumentoLopMGDTO : BaseDTO
	{
		[DataMember]
		public string NumReg { get; set; }
	}
}
