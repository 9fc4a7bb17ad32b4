/*
 * Creates and ends a framework session for a default account and offers helpers that act on the
 * running session. The SessionInitialize overloads fill in defaults and pass them down to the
 * six-argument version. That version builds the account and user configuration, asks the current
 * session provider for a session, runs the license and version checks, and throws if the session
 * holds errors. ForceThreadCulture and AddComWrapper read the session that is already running, and
 * every log line goes through the shared framework logger.
 */
using System;
using System.Globalization;
using System.Text;
using System.Threading;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Common.Environment;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Interop.Configurations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.BuiltinStartUp
{
    public static class SessionUtils
    {
        public const string DefaultUserName = "TeamSa";
        public const string DefaultCompanyCode = "1";
        public const string DefaultConnectionStringName = "AlyCE";

        public static void SessionInitialize()
        {
            // The permission context is null here, so this is the same as the four-argument
            // overload with a null culture.
            SessionInitialize(null, DefaultCompanyCode, DefaultConnectionStringName);
        }

        public static void SessionInitialize(String permissionContext)
        {
            SessionInitialize(null, DefaultCompanyCode, DefaultConnectionStringName, permissionContext);
        }

        public static void SessionInitialize(String culture, String companyCode, String connectionStringName)
        {
            SessionInitialize(culture, companyCode, connectionStringName, null);
        }

        /// <summary>
        /// For example, ("it-IT", "2", "X", null) becomes ("TeamSa", "TeamSa", "it-IT", "2", "X",
        /// null) in the six-argument overload.
        /// </summary>
        public static void SessionInitialize(String culture, String companyCode, String connectionStringName, String permissionContext)
        {
            String userName = DefaultUserName;
            // The default user name is passed as both the user name and the password.
            SessionInitialize(userName, DefaultUserName, culture, companyCode, connectionStringName, permissionContext);
        }

        public static void SessionInitialize(String userName, String password, String culture, String companyCode, String connectionStringName, String permissionContext)
        {
            // An empty string is rejected with ArgumentNullException just like null, while
            // companyCode is never checked and culture may be null.
            if (String.IsNullOrEmpty(userName))
                throw new ArgumentNullException("userName");
            if (String.IsNullOrEmpty(password))
                throw new ArgumentNullException("password");
            if (String.IsNullOrEmpty(connectionStringName))
                throw new ArgumentNullException("connectionStringName");

            var userAccount = new UserAccount
            {
                UserName = userName,
                Password = password,
            };
            // The tenant is fixed, and the working date is the local time at the moment of the
            // call.
            var userConfiguration = new UserConfiguration(null)
            {
                TenantCode = "AlyanteNext",
                CompanyCode = companyCode,
                WorkingDate = DateTime.Now,
                PermissionsContext = permissionContext,
            };
            // With a null or empty culture the configuration keeps whatever culture its
            // constructor gave it.
            if (!String.IsNullOrEmpty(culture))
            {
                var cultureOverride = new AlyCECulture(culture);
                userConfiguration.Culture = cultureOverride;
            }
            IUserConfiguration userConfigInterface = userConfiguration;
            // The connection string name is set through the IUserConfiguration interface rather
            // than through the class.
            userConfigInterface.ConnectionStringName = connectionStringName;

            var sessionMgr = SessionProviderManager.Current;
            var session = sessionMgr.CreateSession(userAccount, userConfiguration);
            // Debug.Assert only runs in debug builds, so a null session would fail further down at
            // session.ContainsErrors.
            System.Diagnostics.Debug.Assert(session != null, "session != null");

            // controlla la validità della licenza e la versione minima richiesta
            // e logga eventuali sforamenti/problemi
            try
            {
                var licenseInfo = LicenseChecker.CheckLicense(5070L);
                // A null license result counts as acceptable, and only an explicitly invalid
                // license raises the exception.
                if (licenseInfo != null && !licenseInfo.IsValid)
                {
                    String msg = String.Format("license '{0}' not valid", 5070L);
                    if (Logger.IsErrorEnabled()) Logger.Error("LicenseChecker.CheckLicense: {0}", msg);
                    // This exception is caught just below and only logged as a warning, so
                    // initialization goes on, but the version check on the next line is skipped.
                    throw new InvalidLicenseException(msg);
                }
                VersionChecker.CheckVersion();
            }
            catch (InvalidLicenseException exc)
            {
                String msg = String.Format("SessionInitialize: LicenseChecker.CheckVersion CheckLicense => '{0}'", exc.Message);
                if (Logger.IsWarnEnabled()) Logger.Warn(msg);
            }
            catch (InvalidVersionException exc)
            {
                String msg = String.Format("SessionInitialize: VersionChecker.CheckVersion failed => '{0}'", exc.Message);
                if (Logger.IsWarnEnabled()) Logger.Warn(msg);
            }


            // Errors collected while the session was created surface only here, after the license
            // checks have run.
            if (session.ContainsErrors)
            {
                MessageList listErrors = session.MessageBag.TakeErrors();
                var sbErrors = new StringBuilder();

                // Each error description goes on its own line, so the exception message lists
                // every error that was taken.
                foreach (BaseMessage msg in listErrors)
                    sbErrors.AppendLine(msg.Description);
                String strErrors = sbErrors.ToString();
                if (Logger.IsErrorEnabled()) Logger.Error("SessionInitialize: detected errors => '{0}'", strErrors);
                throw new InvalidOperationException(strErrors);
            }
        }

        public static void SessionTerminate()
        {
            var sessionMgr = SessionProviderManager.Current;
            // Does nothing when there is no current session provider.
            if (sessionMgr != null)
                sessionMgr.DestroyCurrentSession();
        }

        public static void InvalidateCache()
        {
            // The casts throw InvalidCastException if the registered services are not these
            // concrete types.
            var dProvider = (DescriptorProvider)FrameworkServices.DescriptorProvider;
            dProvider.CacheInvalidate();

            var msgComposer = (SessionMessageComposer)FrameworkServices.MessageComposer;
            msgComposer.CacheInvalidate();
        }

        public static void ForceThreadCulture(String culture)
        {
            if (String.IsNullOrEmpty(culture))
                throw new ArgumentNullException("culture");

            var newCultureInfo = new CultureInfo(culture);
            // Both the formatting culture and the UI culture are switched, and only for the
            // calling thread.
            Thread.CurrentThread.CurrentCulture = newCultureInfo;
            Thread.CurrentThread.CurrentUICulture = newCultureInfo;

            var session = FrameworkServices.Session;
            var sessionCulture = session.UserConfiguration.Culture;
            // A session without a culture of its own is not compared.
            if (sessionCulture == null)
                return;
            // A mismatch is only logged, and the session culture itself is left unchanged.
            if (!Object.Equals(sessionCulture.CultureInfo, newCultureInfo))
            {
                if (Logger.IsWarnEnabled()) Logger.Warn(
                    "WARNING: expected Session.UserConfiguration.Culture '{0}' but was '{1}'",
                    newCultureInfo, sessionCulture.CultureInfo);
            }
        }

        public static void AddComWrapper()
        {
            var serverSession = ServerSession.Current;
            // Trace.Assert only reports the failure, so execution continues and a null session
            // fails on the next property access.
            System.Diagnostics.Trace.Assert(serverSession != null, "session != null");

            var wrapperConfig = new ComWrapperAppConfigInfo();

            var appConfig = serverSession.ApplicationConfiguration;
            appConfig.AddConfiguration(wrapperConfig);
        }

        private static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;
    }
}
