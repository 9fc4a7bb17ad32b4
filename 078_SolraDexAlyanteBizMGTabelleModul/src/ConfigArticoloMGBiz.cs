/*
 * Supplies article code configurations. When gestioneCodiceArticolo is 0, it returns a single
 * default built from allineamentoParMag without querying. Otherwise it returns all stored
 * ConfigArticoloMGSet rows, or a single default built with alignment 0 if none exist. The default
 * is a new, unsaved entity with Size 25 and manual or automatic coding chosen from the alignment
 * value.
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
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.Configurations;
using SolraDex.AlyCE.Shared.Enums;

namespace SolraDex.Alyante.    Biz.MG_TabelleModulo
{
    public class ConfigArticoloMGBiz : BaseBiz<ConfigArticoloMG, ConfigArticoloMG.ConfigArticoloMGKey, ConfigArticoloMGSet>,
        IConfigArticoloMGBiz
    {
        #region Nested types

        public static class Informations
        {
            public const string BizName = "ConfigArticoloMGBiz";
        }

        #endregion

        #region Funzioni pubbliche

        public IEnumerable<IConfigArticoloContract> GetConfigurazioniArticolo(int gestioneCodiceArticolo, int allineamentoParMag)
        {
            IList<IConfigArticoloContract> objList = new List<IConfigArticoloContract>();
            if (gestioneCodiceArticolo==0)
            {
                IConfigArticoloContract config = GetDefaultConfiguration(allineamentoParMag);
                objList.Add(config);
                return objList;
            }

            // An empty search request loads every stored configuration, with no filter.
            SimpleSearchRequestInfo searchInfo = new SimpleSearchRequestInfo("ConfigArticoloMGSet");
            EntityCollection<BaseEntity> entities = this.Search(searchInfo);
            if ((entities!=null)&&entities.Any())
            {
                // The list holds every stored entity cast to the contract; the defaults are not
                // added.
                return entities.Cast<IConfigArticoloContract>().ToList();
            }

            // Passing 0 makes this fallback always use manual coding, whatever allineamentoParMag
            // was.
            IConfigArticoloContract configDefault = GetDefaultConfiguration(0);
            objList.Add(configDefault);
            return objList;
        }
        #endregion

        #region Restore Methods

        /// <summary>
        /// Ritorna una configurazione predefinita sulla base degli attributi d'ambiente correnti.
        /// </summary>
        /// <returns>Una configurazione per l'articolo.</returns>
        private IConfigArticoloContract GetDefaultConfiguration(int allineamento)
        {
            ConfigArticoloMG config = this.CreateEntity();
            config.Size = 25;
            // Values below 2 give manual coding, and 2 or more give automatic: for example, 1
            // gives Manuale and 2 gives Automatica.
            config.IndCodifica = (allineamento < 2 ? (int)IndCodificaArticolo.Manuale : (int)IndCodificaArticolo.Automatica);
            return config;
        }

        #endregion

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ConfigArticoloMGBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return "ConfigArticoloMGBiz"; }
        }
    }
}
