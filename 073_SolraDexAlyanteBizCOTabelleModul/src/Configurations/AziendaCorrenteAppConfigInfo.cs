/*
 * Exposes the current session's company as an IAziendaContract that is loaded once, on first
 * access. Init wraps a nested service in a Lazy. The service's constructor reads the company code
 * from the session and loads the record either through the AziendaCO business object or with a
 * direct SQL query, chosen by UseBiz. Options must be set before AziendaCorrente is first read,
 * because after that the setters throw. Init must run before any read of AziendaCorrente, since
 * _service is assigned only there.
 */
using System;
using System.Data.Common;
using System.Diagnostics;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.CO_TabelleModulo.Configurations;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.Alyante.Biz.CO_TabelleModulo.Configurations
{
    /// <summary>
    /// AppConfigInfo per CO_TabelleModulo -> AziendaCorrenteAppConfigInfo
    /// </summary>
    public class AziendaCorrenteAppConfigInfo : AppConfigInfo, IAziendaCorrenteAppConfigInfo
    {
        #region Properties

        /// <summary>
        /// <see cref="AppConfigInfo.ConfigInfoId"/>
        /// </summary>
        public override string ConfigInfoId
        {
            get { return "AziendaCorrenteAppConfigInfo"; }
        }

        /// <summary>
        /// Read by InternalInit only when the Lazy value is created, so a change made afterwards
        /// would have no effect; the setter's guard blocks such changes.
        /// </summary>
        bool _useBiz;

        /// <summary>
        /// Forza l'utilizzo dei BIZ per inizializzare la classe
        /// </summary>
        public bool UseBiz
        {
            get { return _useBiz; }
            set
            {
                EnsureLazyInitializationNonCalled();
                _useBiz = value;
            }
        }

        #pragma warning disable 1591
        bool _useEmptyIfNotFound;
        [Obsolete("non usare", true)]
        public bool UseEmptyIfNotFound
        {
            get { return _useEmptyIfNotFound; }
            set
            {
                EnsureLazyInitializationNonCalled();
                _useEmptyIfNotFound = value;
            }
        }
        #pragma warning restore 1591

        /// <summary>
        /// Throws once the Lazy service has been created. Before Init (_service null), or before
        /// the first AziendaCorrente read, the change is let through.
        /// </summary>
        void EnsureLazyInitializationNonCalled()
        {
            if (_service != null && _service.IsValueCreated)
                throw new InvalidOperationException(string.Format("{0} configuration param called, but object already initialized!", typeof(AziendaCorrenteAppConfigInfo).Name));
        }

        /// <summary>
        /// L'azienda corrente
        /// </summary>
        public IAziendaContract AziendaCorrente
        {
            // The first read runs the service constructor and its load. Later reads return the
            // stored contract, which may be null when no company was found. Lazy<T> in its default
            // mode runs the factory once, even for concurrent first reads.
            get
            {
                var service = _service.Value;
                return service.AziendaCorrente;
            }
        }

        #endregion

        /// <summary>
        /// All loading happens in the constructor, so creating an instance is the whole load.
        /// </summary>
        class AziendaCorrenteAppConfigInfoService
        {
            readonly AziendaCorrenteAppConfigInfo _parent;

            public AziendaCorrenteAppConfigInfoService(AziendaCorrenteAppConfigInfo parent)
            {
                if (parent == null)
                    throw new ArgumentNullException("parent");

                _parent = parent;

                InternalInit();
            }

            void InternalInit()
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("AziendaCorrenteApplicationConfigurationInfo initialization started");

                ISession sessionInfo = FrameworkServices.Session;

                Debug.Assert(sessionInfo != null, "session != null");
                Debug.Assert(sessionInfo.UserConfiguration != null, "sessionInfo.UserConfigData != null");

                Stopwatch stopwatch = Stopwatch.StartNew();

                // CompanyCode goes through Convert.ToInt32, so it must convert to an int; a
                // failure here surfaces during the first AziendaCorrente read.
                var aziendaCorrente = Convert.ToInt32(sessionInfo.UserConfiguration.CompanyCode);

                IAziendaContract aziendaCorrenteContract;

                if (_parent.UseBiz)
                    aziendaCorrenteContract = ReadWithBiz(aziendaCorrente);
                else
                    aziendaCorrenteContract = ReadWithSql(aziendaCorrente);

                // A missing company is only logged. Null is stored and later returned by
                // AziendaCorrente, so callers must handle null.
                if (aziendaCorrenteContract == null)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("'IAziendaContract' null for 'aziendaCorrente'='{0}'", aziendaCorrente);
                }

                _aziendaCorrente = aziendaCorrenteContract;

                stopwatch.Stop();

                if (Logger.IsDebugEnabled())
                    Logger.Debug("AziendaCorrenteApplicationConfigurationInfo initialization terminated in '{0}'", stopwatch.Elapsed);
            }

            /// <summary>
            /// Returns null both when the business object cannot be created and when no AziendaCO
            /// matches the key. Otherwise it copies the entity's fields into new DTOs.
            /// </summary>
            static IAziendaContract ReadWithBiz(int aziendaCorrente)
            {
                var borlandDotNetModel = new BizFactory();
                IAziendaCOBiz azCOBiz = borlandDotNetModel.CreateBiz<IAziendaCOBiz>();
                
                if (azCOBiz == null)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("'BizService' failed to create a 'IAziendaBiz' instance using bizName 'AziendaBiz'");
                    return null;
                }

                // The session company code is the only key part and is set on Ditta.
                var aziendaCOKey = new AziendaCO.AziendaCOKey() { Ditta = aziendaCorrente };
                var aziendaCO = azCOBiz.Read(aziendaCOKey);

                if (aziendaCO == null)
                    return null;

                return AziendaContractDTO.Create(aziendaCO);
            }

            /// <summary>
            /// Loads the same fields with one query. The SELECT column order must match the
            /// positions AziendaContractDTO.Create(DbDataReader) reads, columns 0 to 8.
            /// </summary>
            static IAziendaContract ReadWithSql(int aziendaCorrente)
            {
                var sessionInfo = FrameworkServices.Session;
                var connectionProvider = sessionInfo.ConnectionProvider;
                using (IWrappedConnectionProvider wrappedConnProvider = connectionProvider.Wrap())
                {
                    DbConnection connection = wrappedConnProvider.Connection;

                    using (DbCommand cmd = connection.CreateCommand())
                    {
                        // The inner joins need matching CG16 and CG25 rows. The LEFT OUTER JOIN on
                        // CG90 still returns a row when analytic-accounting data is missing, with
                        // NULL CodicePDC and CodiceVdS. RTRIM removes trailing spaces from the
                        // language code.
                        cmd.CommandText = @"
SELECT 
	 [CG18_DITTA] AS Codice
    ,[CG16_RAGSOANAG] AS RagioneSociale
    ,[CG25_GRUPPO_CG10] AS GruppoPDC
	,[CG25_FLGCONIND] AS FlgConind
	,[CG25_CODICE_CG21] AS CodRicBil
	,[CG25_CODICE_PC01] AS CodRiclassificazione	
	,[CG90_CODPDC_PC01] AS CodicePDC
	,[CG90_CODVDS_PC01] AS CodiceVdS
    ,RTRIM([CG18_CODLINGUA_MG52]) AS CodiceLingua
FROM [CG18_ANADITTABASE]
INNER JOIN [CG16_ANAGGEN]
	ON [CG16_CODICE] = [CG18_CODICE_CG16]
INNER JOIN CG25_ANADITTAGEST
	ON [CG25_DITTA_CG18] = [CG18_DITTA]
LEFT OUTER JOIN CG90_ANADITTACOIN
	ON [CG90_DITTA_CG18] = [CG18_DITTA]
WHERE [CG18_DITTA] = @pAziendaCorrente";
                        // The company code is passed as a command parameter instead of being built
                        // into the SQL text.
                        DbParameter param = cmd.CreateParameter();
                        param.ParameterName = "pAziendaCorrente";
                        param.Value = aziendaCorrente;
                        cmd.Parameters.Add(param);

                        using (DbDataReader reader = cmd.ExecuteReader())
                        {
                            // Only the first row is used; with no row the method returns null,
                            // which InternalInit logs as a warning. The using blocks dispose the
                            // reader, command and wrapped provider on both return paths.
                            if (!reader.Read())
                                return null;

                            return AziendaContractDTO.Create(reader);
                        }
                    }
                }
            }
           
            /// <summary>
            /// Set once in InternalInit and only read afterwards.
            /// </summary>
            IAziendaContract _aziendaCorrente;
            internal IAziendaContract AziendaCorrente
            {
                get
                {
                    return _aziendaCorrente;
                }
            }
        }

        #region IAziendaCorrenteAppConfigInfo Members
        /// <summary>
        /// Assigned only by Init. While it is null, option setters pass their guard, but reading
        /// AziendaCorrente requires it to be set.
        /// </summary>
        Lazy<AziendaCorrenteAppConfigInfoService> _service;

        #endregion

        /// <summary>
        /// <see cref="AppConfigInfo.Init"/>
        /// </summary>
        public override void Init()
        {
            // The factory captures this instance, so UseBiz is read at the first access of
            // AziendaCorrente, not during Init. Calling Init again replaces the Lazy, and the next
            // read loads the company afresh.
            Func<AziendaCorrenteAppConfigInfoService> factory = () => new AziendaCorrenteAppConfigInfoService(this);
            _service = new Lazy<AziendaCorrenteAppConfigInfoService>(factory);
        }
    }
}
