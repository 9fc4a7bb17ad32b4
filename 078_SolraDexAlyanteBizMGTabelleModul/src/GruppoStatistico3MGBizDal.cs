/*
 * Specializes BaseDal for GruppoStatistico3MG; its MetaDataBizName literal repeats
 * GruppoStatistico3MGBiz.Informations.BizName instead of referencing it, so the two are kept in
 * step by hand.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Dal;

    public class GruppoStatistico3MGBizDal : BaseDal<GruppoStatistico3MG, GruppoStatistico3MG.GruppoStatistico3MGKey, GruppoStatistico3MGSet>
    {
        protected override string MetaDataBizName
        {
            get
            {
                return "GruppoStatistico3MGBiz";
            }
        }
    }
}
