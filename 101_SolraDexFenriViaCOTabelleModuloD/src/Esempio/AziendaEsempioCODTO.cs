/*
 * Declares no data members of its own and only presets the inherited Verticale and VerticaleName
 * when constructed with new.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO.Esempio
{
	[DataContract(Namespace = "")]
	public class AziendaEsempioCODTO : BaseDTO
	{
		/// <summary>
		/// Deserialization by DataContractSerializer skips this constructor.
		/// </summary>
		public AziendaEsempioCODTO()
		{
			Verticale = true;
			VerticaleName = "Esempio";
		}
	}
}
