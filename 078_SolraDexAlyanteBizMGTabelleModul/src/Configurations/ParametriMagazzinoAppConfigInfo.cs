/*
 * Exposes the warehouse parameters and the article and variant configurations, loaded through a
 * lazily built private service. Init must run first, because it creates the Lazy; until then every
 * property throws NullReferenceException. The first property read builds the service, whose
 * constructor loads, in order, the parameters, then article configurations filtered by two of
 * those parameters, then variant configurations. A failure at any step stops loading, so that
 * field and all later ones stay null. The configuration properties return fresh cloned lists, so
 * callers cannot change the cached data.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.Alyante.MG_TabelleModulo.Configurations;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.DataProvider;
using SolraDex.AlyCE.Common.UserConfiguration;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.Biz;
using SolraDex.AlyCE.Shared.Contracts.Configurations;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo.Configurations
{
    public class ParametriMagazzinoAppConfigInfo : AppConfigInfo, IParametriMagazzinoAppConfigInfo
    {
        #region Public Constructor

        public ParametriMagazzinoAppConfigInfo()
        {
        }

        #endregion

        #region Consts

        /// <summary>
        /// Unique key identifier for spring dll configuration
        /// </summary>
        public const string ConfigInfoIdKey = "ParametriMagazzinoAppConfigInfo";

        #endregion

        #region Fields

        /// <summary>
        /// Null until Init runs; holds the service that is built on first access.
        /// </summary>
        private Lazy<ParametriMagazzinoAppConfigInfoService> _service;

        #endregion

        #region Overrides

        /// <summary>
        ///     Unique key identifier for spring dll configuration
        /// </summary>
        public override string ConfigInfoId
        {
            get { return ConfigInfoIdKey; }
        }

        /// <summary>
        ///     Class inheriting AppConfigInfo must override Init method
        ///     in order to initialize itself from all required resources.
        ///     Monitor will call this method just after main dll loading.
        /// </summary>
        public override void Init()
        {
            // The parameterless Lazy constructor builds the service with its default constructor
            // in thread-safe mode, so concurrent first reads run the loading only once.
            _service = new Lazy<ParametriMagazzinoAppConfigInfoService>();
        }

        #endregion

        #region Public Properties

        public IParametroMagazzinoContract ParametriMagazzino
        {
            get
            {
                // The first read of Value runs the whole loading sequence in the service
                // constructor.
                var ser = _service.Value;
                // Null if loading stopped at or before the parameter step.
                return ser.ParametriMagazzino;
            }
        }

        public IEnumerable<IConfigArticoloContract> ConfigurazioniArticolo
        {
            get
            {
                var ser = _service.Value;
                // Each read returns a new list of clones, never the same instance.
                return ser.ConfigurazioniArticolo;
            }
        }

        public IEnumerable<IConfigVarianteContract> ConfigurazioniVariante
        {
            get
            {
                var ser = _service.Value;
                return ser.ConfigurazioniVariante;
            }
        }

        #endregion

        class ParametriMagazzinoAppConfigInfoService
        {
            /// <summary>
            /// Name given to the string overload of CreateBiz; the other two biz objects are
            /// created by interface type.
            /// </summary>
            private const string BizName = "ParametroMagazzinoMGBiz";

            private IParametroMagazzinoContract _parametriMagazzino;
            private IEnumerable<IConfigArticoloContract> _configurazioniArticolo;
            private IEnumerable<IConfigVarianteContract> _configurazioniVariante;

            #region Constructor

            public ParametriMagazzinoAppConfigInfoService()
            {
                InternalInit();
            }

            #endregion

            #region Public Properties

            public IParametroMagazzinoContract ParametriMagazzino => _parametriMagazzino;

            /// <summary>
            /// A null field yields an empty list. Otherwise each item is cloned and cast back, and
            /// ToList materialises the result so each read gets its own copy.
            /// </summary>
            public IEnumerable<IConfigArticoloContract> ConfigurazioniArticolo =>
                (_configurazioniArticolo ?? new IConfigArticoloContract[] {}).Select(x=>x.Clone()).Cast<IConfigArticoloContract>().ToList();

            public IEnumerable<IConfigVarianteContract> ConfigurazioniVariante =>
                (_configurazioniVariante ?? new IConfigVarianteContract[] {}).Select(x => x.Clone()).Cast<IConfigVarianteContract>().ToList();

            #endregion

            #region Private methods

            /// <summary>
            /// Each step checks the previous result and returns early with a warning, so later
            /// fields keep their null value and the completion debug message is skipped.
            /// </summary>
            private void InternalInit()
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("ParametriMagazzinoAppConfigInfo initialization started");
                }

                var session = FrameworkServices.Session;

                var sw = Stopwatch.StartNew();
                // creo la biz del parametro magazzino
                var bizFactory = new BizFactory();
                // A null result from CreateBiz passes the cast and is handled below; an object of
                // another type would throw InvalidCastException.
                var parametroMagazzinoBiz = (IParametroMagazzinoMGBiz)bizFactory.CreateBiz(BizName);

                if (parametroMagazzinoBiz == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("'BizService' failed to create a 'IParametroMagazzinoBiz' instance using bizName '{0}'", BizName);
                    }
                    return;
                }

                // prendo i parametri magazzino cachati sull azienda corrente
                _parametriMagazzino = parametroMagazzinoBiz.GetParametriMagazzino();

                if (_parametriMagazzino == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("'IParametroMagazzinoBizContract' failed to create a 'IParametroMagazzinoContract' instance for AziendaCorrente");
                    }
                    return;
                }

                // creo la biz sulle configurazioni del magazzino sull articolo
                var configurazioneArticoloBiz = bizFactory.CreateBiz<IConfigArticoloMGBiz>();

                if (configurazioneArticoloBiz == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("'BizService' failed to create a 'IConfigArticoloMGBiz' instance using bizName 'IConfigArticoloMGBiz'");
                    }
                    return;
                }

                // in base a quello che ho scritto in artleg prendo le configurazioni minime che mi aspetto
                _configurazioniArticolo = configurazioneArticoloBiz.GetConfigurazioniArticolo(_parametriMagazzino.GestioneCodiceArticolo, _parametriMagazzino.Allineamento) ??
                                          new IConfigArticoloContract[] { };

                // With no article configurations, variant configurations are never loaded, so
                // ConfigurazioniVariante returns an empty list.
                if (!_configurazioniArticolo.Any())
                {
                    if (Logger.IsWarnEnabled())
                    {
                        // The session is cast to IClientSession only to log the company code.
                        Logger.Warn("Cannot find articolo configurations for company code '{0}'", ((IClientSession)session).UserConfiguration.CompanyCode);
                    }
                    return;
                }

                // creo la biz sull varianti
                var configurazioneVarianteBiz = bizFactory.CreateBiz<IConfigVarianteMGBiz>();

                if (configurazioneVarianteBiz == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("'BizService' failed to create a 'IConfigVarianteBiz' instance using bizName 'IConfigVarianteMGBiz'");
                    }
                    return;
                }

                // in base a quello che ho scritto in artleg prendo le configurazioni minime che mi aspetto
                _configurazioniVariante = configurazioneVarianteBiz.GetConfigurazione();

                // Reached only when every step succeeded, so the elapsed time is logged only for a
                // complete load.
                sw.Stop();

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("ParametriMagazzinoAppConfigInfo initialization terminated in '{0}'", sw.Elapsed);
                }
            }

            #endregion
        }
    }
}
