using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// Contract name comes from the class name with no namespace, so renames break callers.
	/// </summary>
	[DataContract(Namespace = "")]
	public class AziendaDatiGestionaliCODTO : BaseDTO
	{
		public AziendaDatiGestionaliCODTO()
		{
		}
	}
}
