/*
 * Wraps a session provider plugin so that every session it creates or finds is set up the same way
 * before use. CreateSession and GetSessionForUser pass the plugin's session through
 * SetCurrentSession, which makes it current, checks the account, loads user, group and culture
 * data from the database, marks it Connected and registers application configuration objects.
 * Configuration objects are resolved by assembly and class name, and most load failures are logged
 * rather than thrown. Each thread gets its own manager through Current, and each manager creates
 * its plugin lazily on first use.
 */
namespace SolraDex.AlyCE.Common.Authentication
{
    using System;
    using System.Linq;
    using System.Threading;
    using Dapper;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Configuration;
    using SolraDex.AlyCE.Common.Diagnostics;
    using SolraDex.AlyCE.Common.Environment;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using SolraDex.AlyCE.Shared.Contracts.Interfaces.Authentication;

    public sealed class SessionProviderManager
    {
        /// <summary>
        /// Because the field is thread-static, each thread sees its own instance, so Current needs
        /// no lock and managers are never shared between threads.
        /// </summary>
        [ThreadStatic]
        private static SessionProviderManager _current;
        /// <summary>
        /// Filled in on first access by RealSessionProvider and reused for every later call on this
        /// manager.
        /// </summary>
        private ISessionProvider _realSessionProvider;
        /// <summary>
        /// Guards only the lazy creation of _realSessionProvider.
        /// </summary>
        private readonly object _lockObk = new object();
        private static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        /// <summary>
        /// Private so that instances come only from Current.
        /// </summary>
        private SessionProviderManager()
        {
        }

        public static SessionProviderManager Current
        {
            get
            {
                if (_current == null)
                {
                    _current = new SessionProviderManager();
                }
                return _current;
            }
        }

        private ISessionProvider RealSessionProvider
        {
            get
            {
                // The null check and the creation happen together under the lock, so this manager
                // creates its plugin only once.
                lock (_lockObk)
                {
                    if (_realSessionProvider == null)
                    {
                        _realSessionProvider = SolraDex.AlyCE.Common.Configuration.PluginsSettings.CreatePluginSingleInstance<ISessionProvider>(true);
                    }
                }
                return _realSessionProvider;
            }
        }

        /// <summary>
        /// Fills the account's admin flag, user id and group from the application user tables, and
        /// sets the configuration's culture when none is set yet. Throws ArgumentNullException for
        /// any null argument and AuthenticationException when the user name matches no row.
        /// </summary>
        private static void SetUserInformations(IConnectionProvider provider, IUserAccount userAccount, IUserConfiguration userConfiguration)
        {
            if (provider == null)
            {
                throw new ArgumentNullException("provider");
            }
            if (userAccount == null)
            {
                throw new ArgumentNullException("userAccount");
            }
            if (userConfiguration == null)
            {
                throw new ArgumentNullException("userConfiguration");
            }
            // Reset to defaults first, so if the lookup throws, the account is left non-admin with
            // id 0 and an empty group rather than with earlier values.
            userAccount.IsAdmin = false;
            userAccount.UserId = 0;
            userAccount.UserGroup = ApplicationGroup.Empty;
            using (IWrappedConnectionProvider wrap = provider.Wrap())
            {
                // Both joins are outer joins, so a user with no group or no language still returns
                // a row, with null group and language columns.
                dynamic row = wrap.Connection.Query<dynamic>("SELECT TOP 1 [FW07_ID] as UserId   ,[FW07_FLGISADMIN] as IsAdmin   ,[FW06_ID] as Id   ,[FW06_CODICE] as Code   ,[FW06_DESCR] as Description   ,[MG52_ISO639] as LangCode FROM [FW07_APPUSER] LEFT OUTER JOIN [FW06_GROUPUSR]     ON [FW07_CODICE_FW06] = [FW06_CODICE] LEFT OUTER JOIN [MG52_LINGUE]     ON [MG52_CODLINGUA] = [FW07_CODLINGUA_MG52] WHERE [FW07_USERNAME] = @userName", new { userName = userAccount.UserName }).SingleOrDefault();
                if (row == null)
                {
                    string message = string.Format("User session data not found for user '{0}'", userAccount.UserName);
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error(message, new object[0]);
                    }
                    throw new System.Security.Authentication.AuthenticationException(message);
                }
                // The admin flag counts only when the column equals exactly 1; any other value
                // leaves the user as non-admin.
                userAccount.IsAdmin = row.IsAdmin == 1;
                userAccount.UserId = row.UserId;
                int? nullable = row.Id;
                // A null group id means the group join found nothing; the account then keeps
                // ApplicationGroup.Empty and only a warning is logged.
                if (nullable.HasValue)
                {
                    ApplicationGroup group = new ApplicationGroup(nullable.Value)
                    {
                        Code = row.Code,
                        Description = row.Description
                    };
                    userAccount.UserGroup = group;
                }
                else if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Group session data not found for user '{0}'", new object[] { userAccount.UserName });
                }
                // Culture is chosen in this order: a culture already on the configuration, then
                // the user's language code from the row, then the current thread's UI culture. For
                // example, a null configuration culture with LangCode "it" gives new
                // AlyCECulture("it").
                AlyCECulture culture = userConfiguration.Culture;
                if (culture == null)
                {
                    string s = row.LangCode;
                    if (!string.IsNullOrEmpty(s))
                    {
                        culture = new AlyCECulture(s);
                        if (Logger.IsInfoEnabled())
                        {
                            Logger.Info("Culture FOUND from FW07_APPUSER: using '{0}' from langCode '{1}'", new object[] { culture, s });
                        }
                    }
                    else
                    {
                        culture = new AlyCECulture(Thread.CurrentThread.CurrentUICulture);
                        if (Logger.IsDebugEnabled())
                        {
                            Logger.Debug("Culture NULL from FW07_APPUSER: using default culture '{0}'", new object[] { culture });
                        }
                    }
                    userConfiguration.Culture = culture;
                }
                else if (Logger.IsInfoEnabled())
                {
                    Logger.Info("Culture explicitely set as '{0}'; user configurations ignored", new object[] { culture });
                }
            }
        }

        /// <summary>
        /// Sets up a session from the plugin and returns it, or returns null when the plugin gave
        /// none. The steps run in order: make the session current, check the account, clear the
        /// password, load user data, apply the thread culture, mark the session Connected, then add
        /// configuration objects.
        /// </summary>
        private ISession SetCurrentSession(ISession newSession)
        {
            if (newSession == null)
            {
                // With no new session, the current server session instance is destroyed so no
                // stale session stays active.
                DestroySession(ServerSession.InternalServerInstance);
                return null;
            }
            Session.SetCurrentSession(newSession);
            IUserAccount userAccount = newSession.UserAccount;
            IUserConfiguration userConfiguration = newSession.UserConfiguration;
            AuthenticationChecker.CheckAccount(userAccount);
            userAccount.Password = null;
            SetUserInformations(newSession.ConnectionProvider, userAccount, userConfiguration);
            // Runs after SetUserInformations so that the culture chosen there is the one applied
            // to the thread.
            Session.SetCurrentThreadCulture(newSession);
            ((Session)newSession).State = SessionState.Connected;
            AddAppConfigInfo(newSession, new SessionStorageAppConfigInfo());
            BasicSessionDataAppConfigInfo info = new BasicSessionDataAppConfigInfo();
            AddAppConfigInfo(newSession, info);
            // The flag is read from this manager's own instance after it is offered to the
            // session. When set, the module-specific configuration objects below are skipped.
            if (info.SkipApplicationSessionDataCreation)
            {
                return newSession;
            }
            // Each module configuration is loaded by name through the string overload, which logs
            // and swallows load failures, so a missing module does not stop the session from being
            // created.
            string assemblyName = "SolraDex.Alyante.Biz.CO_TabelleModulo", className = assemblyName + "." + "Configurations.AziendaCorrenteAppConfigInfo";
            AddAppConfigInfo(newSession, assemblyName, className);
            assemblyName = "SolraDex.Alyante.Biz.CG_TabelleModulo"; className = assemblyName + "." + "Configurations.ContoPDCAppConfigInfo";
            AddAppConfigInfo(newSession, assemblyName, className);
            assemblyName = "SolraDex.Alyante.Biz.MG_TabelleModulo"; className = assemblyName + "." + "Configurations.ParametriMagazzinoAppConfigInfo";
            AddAppConfigInfo(newSession, assemblyName, className);
            assemblyName = "SolraDex.AlyCE.Extension.MetaData"; className = assemblyName + "." + "Configurations.SessionPluginsAppConfigInfo";
            AddAppConfigInfo(newSession, assemblyName, className);
            return newSession;
        }

        /// <summary>
        /// Entry point for callers holding an ActivationInfo; it checks for nulls and forwards the
        /// assembly and class names.
        /// </summary>
        internal static void AddAppConfigInfo(ISession session, ActivationInfo activationInfo)
        {
            if (session == null)
            {
                throw new ArgumentNullException("session");
            }
            if (activationInfo == null)
            {
                throw new ArgumentNullException("activationInfo");
            }
            AddAppConfigInfo(session, activationInfo.AssemblyName, activationInfo.FullClassName);
        }

        /// <summary>
        /// Resolves the assembly, creates the named class and adds it to the session. Null or empty
        /// arguments throw before the try block. Later failures, such as a missing assembly, a
        /// class that is not an IAppConfigInfo, or a ConfigInfoId clash, are caught here, logged at
        /// error level when enabled, and not rethrown.
        /// </summary>
        private static void AddAppConfigInfo(ISession session, string assemblyName, string fullClassName)
        {
            if (session == null)
            {
                throw new ArgumentNullException("session");
            }
            if (string.IsNullOrEmpty(assemblyName))
            {
                throw new ArgumentNullException("assemblyName");
            }
            if (string.IsNullOrEmpty(fullClassName))
            {
                throw new ArgumentNullException("fullClassName");
            }
            try
            {
                // The assembly is resolved first so that a missing module produces a clear message
                // naming both the assembly and the class.
                if (SolraDex.AlyCE.Common.FactoryBase.ResolveAssembly(assemblyName, false) == null)
                {
                    throw new InvalidOperationException(string.Format("Assembly '{0}' not found: AppConfigInfo '{1}' cannot be created", assemblyName, fullClassName));
                }
                if (Logger.IsTraceEnabled())
                {
                    Logger.Trace("Assembly '{0}' resolved", new object[] { assemblyName });
                }
                // The "as" cast turns an object of the wrong type into null, which is reported
                // below as not found.
                IAppConfigInfo info = SolraDex.AlyCE.Common.FactoryBase.CreateInstance(assemblyName, fullClassName, new object[0]) as IAppConfigInfo;
                if (info == null)
                {
                    throw new InvalidOperationException(string.Format("IAppConfigInfo not found for assembly '{0}' and fullClassName '{1}'", assemblyName, fullClassName));
                }
                if (Logger.IsTraceEnabled())
                {
                    Logger.Trace("IAppConfigInfo '{0}', {1}' created", new object[] { assemblyName, fullClassName });
                }
                AddAppConfigInfo(session, info);
                if (Logger.IsTraceEnabled())
                {
                    Logger.Trace("IAppConfigInfo '{0}', {1}' added to session", new object[] { assemblyName, fullClassName });
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("'SessionProviderManager.AddAppConfigInfo' failure: assemblyName='{0}', fullClassName={1}'", new object[] { assemblyName, fullClassName });
                    Logger.Error(ex);
                }
            }
        }

        /// <summary>
        /// Adds a configuration to the session's set, using ConfigInfoId as the key for duplicate
        /// checks. A second object with the same id and the same runtime type is ignored and the
        /// first one is kept; one with the same id but a different type throws
        /// InvalidOperationException.
        /// </summary>
        private static void AddAppConfigInfo(ISession session, IAppConfigInfo configInfo)
        {
            if (session == null)
            {
                throw new ArgumentNullException("session");
            }
            if (configInfo == null)
            {
                throw new ArgumentNullException("configInfo");
            }
            IAppConfigInfoSet applicationConfiguration = session.ApplicationConfiguration;
            string configInfoId = configInfo.ConfigInfoId;
            IAppConfigInfo configuration = applicationConfiguration.GetConfiguration(configInfoId);
            if (configuration == null)
            {
                applicationConfiguration.AddConfiguration(configInfo);
            }
            else
            {
                Type type = configInfo.GetType();
                Type type2 = configuration.GetType();
                if (type != type2)
                {
                    throw new InvalidOperationException(string.Format("AppConfigInfo with ConfigInfoId '{0}' already found with type '{1}': trying to add a new AppConfigInfo with same ConfigInfoId but with type '{2}'", configInfoId, type2, type));
                }
                if (Logger.IsInfoEnabled())
                {
                    Logger.Info("AppConfigInfo with ConfigInfoId '{0}' already found: ignored", new object[] { configInfoId });
                }
            }
        }

        /// <summary>
        /// Returned straight from the plugin, without the setup that SetCurrentSession performs.
        /// </summary>
        public ISession GetNewEmptySessionInstance()
        {
            return RealSessionProvider.GetNewEmptySessionInstance();
        }

        public ISession CreateSession(IUserAccount userAccount, IUserConfiguration userConfiguration)
        {
            // If the plugin returns null, SetCurrentSession destroys the current server session
            // and this method returns null.
            ISession realSession = RealSessionProvider.CreateSession(userAccount, userConfiguration);
            return SetCurrentSession(realSession);
        }

        public ISession GetSessionForUser(string userName)
        {
            ISession realSession = RealSessionProvider.GetSessionForUser(userName);
            return SetCurrentSession(realSession);
        }

        /// <summary>
        /// The plugin releases the session first and then the session object is disposed; a null
        /// session does nothing.
        /// </summary>
        public void DestroySession(ISession session)
        {
            if (session != null)
            {
                RealSessionProvider.DestroySession(session);
                session.Dispose();
            }
        }

        /// <summary>
        /// Ends whatever ServerSession.InternalServerInstance refers to, the same instance
        /// SetCurrentSession destroys when given null.
        /// </summary>
        public void DestroyCurrentSession()
        {
            this.DestroySession(ServerSession.InternalServerInstance);
        }
    }
}
