/*
 * Holds no validation rules for SpedizioniereMG: the class has only an empty parameterless
 * constructor, so creating it sets no state.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.MG_TabelleModulo.Contracts;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class SpedizioniereMG_Validations
	{
		#region Constructors

		public SpedizioniereMG_Validations() 
		{
		}

		#endregion
	}
}
