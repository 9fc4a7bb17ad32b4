using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Override for metadata on class <see cref="DestinatarioParametricoFW"/>.
	/// <para />
	/// The master entity is decorated by "FK_DSTP_ELEMENTO". 
	/// </summary>
	public class DestinatarioParametricoFW_Validations
	{
		/// <summary>
		/// Contains no members, so DestinatarioParametricoFW keeps its default metadata unchanged.
		/// </summary>
		public DestinatarioParametricoFW_Validations()
		{
		}
	}
}/* ValidationsTemplate: "R2_CS_BizzValidationsFK_STANDARD": "CS_PartialMetadataOverride" */
