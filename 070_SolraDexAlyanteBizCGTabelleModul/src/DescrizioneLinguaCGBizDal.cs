/*
 * Data-access class for DescrizioneLinguaCG entities, reporting the biz name that
 * DescrizioneLinguaCGBiz declares in Informations.BizName.
 */
namespace SolraDex.Alyante.Biz.CG_TabelleModulo
{
    using SolraDex.AlyCE.Dal;
    using SolraDex.Alyante.CG_TabelleModulo;

    public class DescrizioneLinguaCGBizDal : BaseDal<DescrizioneLinguaCG, DescrizioneLinguaCG.DescrizioneLinguaCGKey, DescrizioneLinguaCGSet>
    {
        protected override string MetaDataBizName
        {
            get { return "DescrizioneLinguaCGBiz"; }
        }
    }
}
