/*
 * Data-access class for DescrizioneLinguaCI records: BaseDal provides the behaviour for the
 * entity, key and set types, and the only override returns the biz name DescrizioneLinguaCIBiz.
 */
namespace SolraDex.Alyante.Biz.CI_TabelleModulo
{
	using System;
	using entities = SolraDex.Alyante.CI_TabelleModulo;
	using Dal = SolraDex.AlyCE.Dal;

	/// <include file='DescrizioneLinguaCIBiz.xml' path='DescrizioneLinguaCIBiz/DescrizioneLinguaCIBizDal/*' />
	public class DescrizioneLinguaCIBizDal : SolraDex.AlyCE.Dal.BaseDal<entities.DescrizioneLinguaCI, entities.DescrizioneLinguaCI.DescrizioneLinguaCIKey, entities.DescrizioneLinguaCISet>
	{
		/// <summary>
		/// gets the Biz Name.
		/// </summary>
		protected override String MetaDataBizName
		{
			get
			{
				return "DescrizioneLinguaCIBiz";
			}
		}
	}
}
