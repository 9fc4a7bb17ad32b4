using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// Carries only what BaseDTO defines; the constructor sets nothing.
	/// </summary>
	[DataContract(Namespace = "")]
	public class AziendaCODTO : BaseDTO
	{
		public AziendaCODTO()
		{
		}
	}
}
