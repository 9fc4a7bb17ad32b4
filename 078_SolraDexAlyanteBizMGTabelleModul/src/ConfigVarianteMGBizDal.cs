/*
 * Specializes BaseDal for ConfigVarianteMG, its nested key and its set type; it adds nothing but a
 * MetaDataBizName override that returns a constant string.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Dal;

    public class ConfigVarianteMGBizDal : BaseDal<ConfigVarianteMG, ConfigVarianteMG.ConfigVarianteMGKey, ConfigVarianteMGSet>
    {
        protected override string MetaDataBizName
        {
            get
            {
                return "ConfigVarianteMGBiz";
            }
        }
    }
}
