/*
 * Specializes BaseDal for ImballoMG; MetaDataBizName repeats ImballoMGBiz.Informations.BizName as
 * a literal rather than referencing the constant, so the two are kept equal by hand.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Dal;

    public class ImballoMGBizDal : BaseDal<ImballoMG, ImballoMG.ImballoMGKey, ImballoMGSet>
    {
        protected override string MetaDataBizName
        {
            get
            {
                return "ImballoMGBiz";
            }
        }
    }
}
