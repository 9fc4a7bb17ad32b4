using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// No members beyond BaseDTO; empty namespace like its siblings.
	/// </summary>
	[DataContract(Namespace = "")]
	public class StatoEsteroCODTO :  BaseDTO
	{
		public StatoEsteroCODTO()
		{
		}
	}
}
