/*
 * Declares a validations class for PolyedroWSFW whose only member is an empty public constructor,
 * so it holds no state.
 */
using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.CommonServices;
using SolraDex.AlyCE.DomainModel.Localization;
using SolraDex.AlyCE.DomainModel.AuthorizationsMng;
using SolraDex.AlyCE.DomainModel.Versioning;
using SolraDex.AlyCE.DomainModel.ADO;
using BM = SolraDex.AlyCE.DomainModel.BusinessMessages;
using SolraDex.AlyCE.Common.Messages;
namespace SolraDex.Alyante.FW_TabelleModulo
{
	#region Validations

	/// <summary>
	/// Class PolyedroWSFW_Validations.
	/// </summary>
	public class PolyedroWSFW_Validations
	{
			
		/// <summary>
		/// Does nothing; every instance is alike.
		/// </summary>
		public PolyedroWSFW_Validations() { }
		
	}
	#endregion

}
