using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// Declares nothing itself; the payload is whatever BaseDTO exposes.
	/// </summary>
	[DataContract(Namespace = "")]
	public class MasterRegistrazioneCODTO : BaseDTO
	{
		public MasterRegistrazioneCODTO()
		{
		}
	}
}
