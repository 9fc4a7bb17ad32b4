using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// Adding fields requires DataMember attributes, since a DataContract type serializes nothing
	/// unmarked.
	/// </summary>
	[DataContract(Namespace = "")]
	public class CodIvaCODTO : BaseDTO
	{
		public CodIvaCODTO()
		{
		}
	}
}
