/*
 * Specializes BaseDal for GruppoStatistico2MG; MetaDataBizName returns a literal copy of
 * GruppoStatistico2MGBiz.Informations.BizName instead of referencing it, so keeping the two equal
 * is done by hand.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Dal;

    public class GruppoStatistico2MGBizDal : BaseDal<GruppoStatistico2MG, GruppoStatistico2MG.GruppoStatistico2MGKey, GruppoStatistico2MGSet>
    {
        protected override string MetaDataBizName
        {
            get
            {
                return "GruppoStatistico2MGBiz";
            }
        }
    }
}
