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

	}
}
