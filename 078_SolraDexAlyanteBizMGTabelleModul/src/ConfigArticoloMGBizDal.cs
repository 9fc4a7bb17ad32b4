namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Dal;

    /// <summary>
    /// The data access of ConfigArticoloMGBiz, which the DAL factory finds by the biz's name.
    /// </summary>
    public class ConfigArticoloMGBizDal : BaseDal<ConfigArticoloMG, ConfigArticoloMG.ConfigArticoloMGKey, ConfigArticoloMGSet>
    {
        protected override string MetaDataBizName
        {
            get
            {
                return "ConfigArticoloMGBiz";
            }
        }
    }
}
