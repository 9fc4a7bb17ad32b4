using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Override for metadata on class <see cref="DestinatarioMessaggioFW"/>.
	/// <para />
	/// The master entity is decorated by "FK_DSTM_MESSAGGIO". 
	/// </summary>
	public class DestinatarioMessaggioFW_Validations
	{
		/// <summary>
		/// Holds no members, so DestinatarioMessaggioFW keeps its default metadata unchanged.
		/// </summary>
		public DestinatarioMessaggioFW_Validations()
		{
		}
	}
}/* ValidationsTemplate: "R2_CS_BizzValidationsFK_STANDARD": "CS_PartialMetadataOverride" */
