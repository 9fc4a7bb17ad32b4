/*
 * Data-access class for ContoPdcCG entities, using the same biz name literal that ContoPdcCGBiz
 * returns from Informations.BizName.
 */
namespace SolraDex.Alyante.Biz.CG_TabelleModulo
{
    using SolraDex.AlyCE.Dal;
    using SolraDex.Alyante.CG_TabelleModulo;

    public class ContoPdcCGBizDal : BaseDal<ContoPdcCG, ContoPdcCG.ContoPdcCGKey, ContoPdcCGSet>
    {
        protected override string MetaDataBizName
        {
            get { return "ContoPdcCGBiz"; }
        }
    }
}
