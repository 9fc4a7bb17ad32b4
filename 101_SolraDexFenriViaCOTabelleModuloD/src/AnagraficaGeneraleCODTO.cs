using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// Declares no members of its own; anything on the wire comes from BaseDTO.
	/// </summary>
	[DataContract(Namespace = "")]
	public class AnagraficaGeneraleCODTO : BaseDTO
	{
		public AnagraficaGeneraleCODTO()
		{
		}
	}
}
