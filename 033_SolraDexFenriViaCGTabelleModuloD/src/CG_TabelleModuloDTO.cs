using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Utilities;
using System.Runtime.Serialization;
using System.Xml.Serialization;


namespace SolraDex.FenriVia.CG_TabelleModulo.DTO
{
	/// <summary>
	/// Empty namespace puts the data contract in the default XML namespace, so service peers must
	/// match element names without a namespace.
	/// </summary>
	[DataContractAttribute(Namespace = "")]
	public class GruppoPdcCGDTO : BaseDTO
	{

		public GruppoPdcCGDTO()
			: base()
		{
		}

		/// <summary>
		/// The group's number, the key of the resource.
		/// </summary>
		[DataMember]
		public decimal Gruppo { get; set; }

		[DataMember]
		public string Descr { get; set; }

	}
}
namespace SolraDex.FenriVia.CG_TabelleModulo.DTO
{
	/// <summary>
	/// Same empty namespace as GruppoPdcCGDTO.
	/// </summary>
	[DataContractAttribute(Namespace = "")]
	public class ContoPdcCGDTO : BaseDTO
	{

		public ContoPdcCGDTO()
			: base()
		{
		}

		/// <summary>
		/// The account's group: with Conto the key of the resource, passed on the query string.
		/// </summary>
		[DataMember]
		public decimal GruppoCg10 { get; set; }

		/// <summary>
		/// The ten-character account code, the id of the resource.
		/// </summary>
		[DataMember]
		public string Conto { get; set; }

		[DataMember]
		public string Descr { get; set; }

	}
}
