using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// Same empty-namespace contract as the other reference-table types.
	/// </summary>
	[DataContract(Namespace = "")]
	public class AnagraficaIntermedioCODTO : BaseDTO
	{
		public AnagraficaIntermedioCODTO()
		{
		}
	}
}
