using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo	.DTO
{
	/// <summary>
	/// Namespace is empty so the contract serializes without an XML namespace; both ends must agree
	/// or members will not bind.
	/// </summary>
	[DataContract(Namespace = "")]
	public class AnagraficaSezionaleCODTO : BaseDTO
	{
		public AnagraficaSezionaleCODTO()
		{
		}
	}
}
