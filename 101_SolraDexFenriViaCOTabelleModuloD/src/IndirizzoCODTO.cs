using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// Empty contract namespace, matching the other reference-table contracts here.
	/// </summary>
	[DataContract(Namespace = "")]
	public class IndirizzoCODTO : BaseDTO
	{
		public IndirizzoCODTO()
		{
		}
	}
}
