/*
 * Data-access class for GruppoContoAnaliticoCI records. BaseDal supplies the behaviour for the
 * entity, key and set types, and the only override reports the biz name GruppoContoAnaliticoCIBiz.
 */
namespace SolraDex.Alyante.Biz.CI_TabelleModulo
{
	using System;
	using entities = SolraDex.Alyante.CI_TabelleModulo;
	using Dal = SolraDex.AlyCE.Dal;

	/// <include file='GruppoContoAnaliticoCIBiz.xml' path='GruppoContoAnaliticoCIBiz/GruppoContoAnaliticoCIBizDal/*' />
	public class GruppoContoAnaliticoCIBizDal : SolraDex.AlyCE.Dal.BaseDal<entities.GruppoContoAnaliticoCI, entities.GruppoContoAnaliticoCI.GruppoContoAnaliticoCIKey, entities.GruppoContoAnaliticoCISet>
	{
		/// <summary>
		/// gets the Biz Name.
		/// </summary>
		protected override String MetaDataBizName
		{
			get
			{
				return "GruppoContoAnaliticoCIBiz";
			}
		}
	}
}
