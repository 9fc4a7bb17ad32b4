/*
 * Specializes BaseBiz for PrioritaListiniParametriciMG behind IPrioritaListiniParametriciMGBiz;
 * MetaDataBizName returns the nested Informations.BizName constant, so the override and external
 * code share one name.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using System;
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Exceptions;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Common.DomainModel;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Dal;

    public class PrioritaListiniParametriciMGBiz : BaseBiz<PrioritaListiniParametriciMG, PrioritaListiniParametriciMG.PrioritaListiniParametriciMGKey, PrioritaListiniParametriciMGSet>, IPrioritaListiniParametriciMGBiz
    {
        /// <summary>
        /// Because Obsolete receives true, compiling any direct call to this constructor fails; the
        /// message directs callers to BizFactory, and creation through reflection is not blocked.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public PrioritaListiniParametriciMGBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get
            {
                return Informations.BizName;
            }
        }

        public static class Informations
        {
            public const string BizName = "PrioritaListiniParametriciMGBiz";
        }
    }
}
