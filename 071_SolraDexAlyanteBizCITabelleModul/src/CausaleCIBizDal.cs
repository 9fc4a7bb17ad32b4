/*
 * Data-access class for CausaleCI records: BaseDal supplies all behaviour for the entity, key and
 * set types, and the only override returns the same biz name that CausaleCIBiz reports.
 */
namespace SolraDex.Alyante.Biz.CI_TabelleModulo
{
	using System;
	using entities = SolraDex.Alyante.CI_TabelleModulo;
	using Dal = SolraDex.AlyCE.Dal;

	/// <include file='CausaleCIBiz.xml' path='CausaleCIBiz/CausaleCIBizDal/*' />
	public class CausaleCIBizDal : SolraDex.AlyCE.Dal.BaseDal<entities.CausaleCI, entities.CausaleCI.CausaleCIKey, entities.CausaleCISet>
	{
		/// <summary>
		/// gets the Biz Name.
		/// </summary>
		protected override String MetaDataBizName
		{
			get
			{
				return "CausaleCIBiz";
			}
		}
	}
}
