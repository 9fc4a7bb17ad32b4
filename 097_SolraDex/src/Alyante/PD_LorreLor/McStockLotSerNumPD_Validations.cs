/*
 * Class with only an empty public constructor; it declares no members or attributes, so it adds no
 * validation rules itself.
 */
namespace SolraDex.Alyante.PD_LorreLor
{
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Utilities;
	using SolraDex.Alyante.PD_LorreLor;
	
	public class McStockLotSerNumPD_Validations
	{
		
		public McStockLotSerNumPD_Validations()
		{
		}
	}
}
