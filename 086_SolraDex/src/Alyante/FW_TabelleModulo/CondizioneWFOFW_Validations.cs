using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Override for metadata on class <see cref="CondizioneWFOFW"/>.
	/// <para />
	/// The master entity is decorated by "FK_COND_EVENTO". 
	/// </summary>
	public class CondizioneWFOFW_Validations
	{
		/// <summary>
		/// Empty on purpose: no metadata overrides are declared for CondizioneWFOFW here.
		/// </summary>
		public CondizioneWFOFW_Validations()
		{
		}
	}
}/* ValidationsTemplate: "R2_CS_BizzValidationsFK_STANDARD": "CS_PartialMetadataOverride" */
