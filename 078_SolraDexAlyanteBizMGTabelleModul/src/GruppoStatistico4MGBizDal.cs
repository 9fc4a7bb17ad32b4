/*
 * Specializes BaseDal for GruppoStatistico4MG; MetaDataBizName returns a literal equal to
 * GruppoStatistico4MGBiz.Informations.BizName rather than the constant itself, so both need
 * updating together.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Dal;

    public class GruppoStatistico4MGBizDal : BaseDal<GruppoStatistico4MG, GruppoStatistico4MG.GruppoStatistico4MGKey, GruppoStatistico4MGSet>
    {
        protected override string MetaDataBizName
        {
            get
            {
                return "GruppoStatistico4MGBiz";
            }
        }
    }
}
