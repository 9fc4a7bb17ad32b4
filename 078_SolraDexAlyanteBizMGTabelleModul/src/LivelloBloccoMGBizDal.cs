/*
 * Specializes BaseDal for LivelloBloccoMG; its MetaDataBizName literal duplicates
 * LivelloBloccoMGBiz.Informations.BizName rather than referencing that constant, so a rename must
 * touch both.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Dal;

    public class LivelloBloccoMGBizDal : BaseDal<LivelloBloccoMG, LivelloBloccoMG.LivelloBloccoMGKey, LivelloBloccoMGSet>
    {
        protected override string MetaDataBizName
        {
            get
            {
                return "LivelloBloccoMGBiz";
            }
        }
    }
}
