/*
 * Class with only an empty public constructor and no fields, properties or attributes, so it
 * declares no validation rules itself.
 */
namespace SolraDex.Alyante.PD_LorreLor
{
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Utilities;
	using SolraDex.Alyante.PD_LorreLor;
	
	public class McRegMatPD_Validations
	{
		
		public McRegMatPD_Validations()
		{
		}
	}
}
