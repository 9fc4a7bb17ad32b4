/*
 * Exposes the current company's chart-of-accounts group (IGruppoPDCContract) as an application
 * configuration entry under ConfigInfoIdKey. Init only prepares a Lazy wrapper. The first read of
 * GruppoPianoDeiConti builds the nested service, whose constructor gets a GruppoPdcCGBiz from
 * BizFactory and asks it for the session company's group. The Lazy keeps that service, so the
 * lookup runs once per Init and later reads return the same contract, or null if loading failed.
 */
namespace SolraDex.Alyante.Biz.CG_TabelleModulo.Configurations
{
    using System;
    using System.Diagnostics;

    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Common.Configuration;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Contracts.Biz;
    using SolraDex.AlyCE.Shared.Contracts.Configurations;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using SolraDex.Alyante.CG_TabelleModulo;
    using SolraDex.Alyante.CG_TabelleModulo.Configurations;

    public class ContoPDCAppConfigInfo : AppConfigInfo, IContoPDCAppConfigInfo, IContoPDCAppConfigInfoContract
    {
        public const string ConfigInfoIdKey = "ContoPDCAppConfigInfo";

        /// <summary>
        /// Null until Init runs, so reading GruppoPianoDeiConti before Init throws
        /// NullReferenceException.
        /// </summary>
        private Lazy<ContoPDCAppConfigInfoService> _service;

        #region IAppConfigInfo Members

        public override string ConfigInfoId
        {
            get
            {
                return ConfigInfoIdKey;
            }
        }

        public override void Init()
        {
            // Without a factory, Lazy builds the service through its parameterless constructor on
            // the first Value access and is thread-safe by default. Calling Init again drops any
            // cached service, so the next read loads it again.
            this._service = new Lazy<ContoPDCAppConfigInfoService>();
        }        

        #endregion

        #region IContoPDCAppConfigInfoContract Members
        public IGruppoPDCContract GruppoPianoDeiConti
        {
            get
            {
                ContoPDCAppConfigInfoService service = _service.Value;
                return service.PianoDeiConti;

            }
        }

        #endregion

        #region Subtypes

        /// <summary>
        /// All the work happens in the constructor, so the single instance held by the Lazy fixes
        /// the group until Init replaces the Lazy.
        /// </summary>
        private class ContoPDCAppConfigInfoService
        {
            private IGruppoPDCContract _gruppoPianoDeiConti;

            internal IGruppoPDCContract PianoDeiConti
            {
                get { return this._gruppoPianoDeiConti; }
            }

            public ContoPDCAppConfigInfoService()
            {
                InternalInit();
            }

            /// <summary>
            /// Inizializzazione
            /// </summary>
            private void InternalInit()
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("ContoPDCAppConfigInfo initialization started");

                ISession session = FrameworkServices.Session;

                Stopwatch stopWatch = Stopwatch.StartNew();

                BizFactory factory = new BizFactory();
                IGruppoPdcCGBiz gruppoPdc = (IGruppoPdcCGBiz)factory.CreateBiz("GruppoPdcCGBiz");
                // On this failure, and on the null contract below, the method returns early and
                // PianoDeiConti stays null. The Lazy keeps this instance, so later reads keep
                // returning null.
                if (gruppoPdc == null)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("'BizService' failed to create a 'IGruppoPdcCGBiz' instance using bizName 'GruppoPdcCGBiz'");
                    return;
                }
                
                this._gruppoPianoDeiConti = gruppoPdc.ReadGruppoPDCForAziendaCorrente();
                if (PianoDeiConti == null)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("'IGruppoPdcCGBiz' failed to create a 'IGruppoPDCContract' instance");
                    return;
                }

                stopWatch.Stop();
                if (Logger.IsDebugEnabled())
                    Logger.Debug("ContoPDCAppConfigInfo initialization terminated in '{0}'", stopWatch.Elapsed);
            }
        }

        #endregion
    }
}
