/*
 * Returns the stored variant configurations, loaded with an unfiltered search on
 * ConfigVarianteMGSet. When the search returns null or nothing, it returns a one-item list holding
 * a new, unsaved default whose IndNatura is 0 and Size is 20.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DataAccess;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Dal;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    public class ConfigVarianteMGBiz : BaseBiz<ConfigVarianteMG, ConfigVarianteMG.ConfigVarianteMGKey, ConfigVarianteMGSet>,
        IConfigVarianteMGBiz
    {
        #region Nested types

        public static class Informations
        {
            public const string BizName = "ConfigVarianteMGBiz";
        }

        #endregion

        #region Funzioni pubbliche

        public IList<IConfigVarianteContract> GetConfigurazione()
        {
            SimpleSearchRequestInfo searchInfo = new SimpleSearchRequestInfo("ConfigVarianteMGSet");
            EntityCollection<BaseEntity> entities = this.Search(searchInfo);
            // Stored rows are returned as they are, with no default added.
            if (entities != null && entities.Any())
            {
                return entities.Cast<IConfigVarianteContract>().ToList();
            }

            IConfigVarianteContract config = GetDefaultConfiguratione();
            return new List<IConfigVarianteContract>() { config };
        }

        #endregion

        #region Restore Methods

        /// <summary>
        /// Ritorna una configurazione predefinita sulla base degli attributi d'ambiente correnti.
        /// </summary>
        /// <returns>Una configurazione per l'articolo.</returns>
        private IConfigVarianteContract GetDefaultConfiguratione()
        {
            // CreateEntity only builds the object, so the default exists only in the returned list
            // and nothing here saves it.
            ConfigVarianteMG config = this.CreateEntity();
            config.IndNatura = 0;
            config.Size = 20;
            return config;
        }

        #endregion

        /// <summary>
        /// Direct calls do not compile because of the error-level Obsolete attribute; use
        /// BizFactory.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ConfigVarianteMGBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return "ConfigVarianteMGBiz"; }
        }
        
    }
}
