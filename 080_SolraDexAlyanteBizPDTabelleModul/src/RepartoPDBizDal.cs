/*
 * BaseDal subclass for RepartoPD whose only member returns the metadata biz name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class RepartoPDBizDal : BaseDal<RepartoPD, RepartoPD.RepartoPDKey, RepartoPDSet>
	{
		protected override string MetaDataBizName { get { return "RepartoPDBiz"; } }
	}
}
