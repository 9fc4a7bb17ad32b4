using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// Serialized with an empty XML namespace; renaming the class changes the contract name.
	/// </summary>
	[DataContract(Namespace = "")]
	public class AgenziaCODTO : BaseDTO
	{
		public AgenziaCODTO()
		{
		}
	}
}
