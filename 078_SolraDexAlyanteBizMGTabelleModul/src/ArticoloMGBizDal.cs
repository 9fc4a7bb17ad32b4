namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Dal;

    /// <summary>
    /// The data access of ArticoloMGBiz, which the DAL factory finds by the biz's name.
    /// </summary>
    public class ArticoloMGBizDal : BaseDal<ArticoloMG, ArticoloMG.ArticoloMGKey, ArticoloMGSet>
    {
        protected override string MetaDataBizName
        {
            get
            {
                return "ArticoloMGBiz";
            }
        }
    }
}
