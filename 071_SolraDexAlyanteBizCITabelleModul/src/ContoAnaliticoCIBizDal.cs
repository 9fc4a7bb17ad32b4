/*
 * Data-access class for ContoAnaliticoCI records. It takes all behaviour from BaseDal for the
 * entity, key and set types, and its only override returns the biz name ContoAnaliticoCIBiz.
 */
namespace SolraDex.Alyante.Biz.CI_TabelleModulo
{
	using System;
	using entities = SolraDex.Alyante.CI_TabelleModulo;
	using Dal = SolraDex.AlyCE.Dal;

	/// <include file='ContoAnaliticoCIBiz.xml' path='ContoAnaliticoCIBiz/ContoAnaliticoCIBizDal/*' />
	public class ContoAnaliticoCIBizDal : SolraDex.AlyCE.Dal.BaseDal<entities.ContoAnaliticoCI, entities.ContoAnaliticoCI.ContoAnaliticoCIKey, entities.ContoAnaliticoCISet>
	{
		/// <summary>
		/// gets the Biz Name.
		/// </summary>
		protected override String MetaDataBizName
		{
			get
			{
				return "ContoAnaliticoCIBiz";
			}
		}
	}
}
