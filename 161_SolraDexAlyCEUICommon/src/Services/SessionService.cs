/*
 * Creates, refreshes and destroys the user's session through SessionProviderManager.Current.
 * Creation authenticates the account, opens a provider session, preloads UI message descriptions
 * and logs timings. A successful create stores the account and configuration. Later, a refresh
 * clones them and builds a new session with an extra COM configuration. Destroy tears the provider
 * session down and clears them.
 */
using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Interop.Configurations;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Messages;

namespace SolraDex.AlyCE.UI.Common.Services
{
    public class SessionService : ISessionService
    {
        private static readonly ILogManager Logger = FrameworkServices.Logger;
        /// <summary>
        /// The lock is static, so all instances share it even though Account and Config belong to
        /// each instance.
        /// </summary>
        private static readonly object LockObj = new object();

        private IUserAccount Account { get; set; }

        private IUserConfiguration Config { get; set; }

        /// <summary>
        /// Throws ArgumentNullException for a null input and a plain Exception when authentication
        /// fails; in both cases no session is created.
        /// </summary>
        private static ISession InternalCreateSession(IUserAccount account, IUserConfiguration config)
        {
            if (account == null)
            {
                throw new ArgumentNullException("account");
            }

            if (config == null)
            {
                throw new ArgumentNullException("config");
            }

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("CreateSession START");
            }

            var stopwatch = Stopwatch.StartNew();
            if (!((IAuthenticator) new Authenticator()).IsValidAccount(account))
            {
                throw new Exception(string.Format("User '{0}' not authenticated", account.UserName));
            }

            var result = SessionProviderManager.Current.CreateSession(account, config);

            if (Logger.IsDebugEnabled())
            {
                // This elapsed time covers authentication plus provider creation; the Info entry
                // below also includes loading the message cache.
                Logger.Debug("SessionProviderManager.CreateSession: '{0}'", stopwatch.Elapsed);
            }

            InitMessageCodesCache();

            stopwatch.Stop();

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("CreateSession END");
            }

            if (Logger.IsInfoEnabled())
            {
                Logger.Info("CreateSession: ElapsedTime='{0}'", stopwatch.Elapsed);
            }

            return result;
        }

        private static void InitMessageCodesCache()
        {
            // Reads every public static field of MessageCodesUI by reflection, casts each to
            // MessageCodesUI, and passes its Value as a nullable long to the composer's
            // description cache.
            var msgCodes = typeof (MessageCodesUI)
                .GetFields(BindingFlags.Static | BindingFlags.Public)
                .Select(field => (long?) ((MessageCodesUI) field.GetValue(null)).Value).ToList();

            FrameworkServices.MessageComposer.CacheDescriptionsFromCodes(msgCodes);
        }

        public void CreateCurrentSession(UserAccount account, UserConfiguration config)
        {
            // The session is built before anything is stored, so a failed authentication leaves
            // the earlier Account, Config and SessionCreated unchanged.
            InternalCreateSession(account, config);

            lock (LockObj)
            {
                Account = account;
                Config = config;
            }
        }

        public bool SessionCreated
        {
            // Read without the lock, so a concurrent create or destroy may be seen half done.
            get { return Account != null && Config != null; }
        }

        public void RefreshSessionOnValidThread(IVB6ComWrapper globalComWrapper)
        {
            IUserAccount account = null;
            IUserConfiguration config = null;
            lock (LockObj)
            {
                if (Account != null)
                {
                    // Clones are taken under the lock, so the rebuild below works on a snapshot
                    // that a concurrent destroy or create cannot change; both objects must
                    // implement ICloneable.
                    account = (IUserAccount) ((ICloneable) Account).Clone();
                }

                if (Config != null)
                {
                    config = (IUserConfiguration) ((ICloneable) Config).Clone();
                }
            }

            // Nothing stored, or the session was destroyed: no refresh happens.
            if (account == null || config == null)
            {
                return;
            }

            var session = InternalCreateSession(account, config);
            // Wraps the given COM wrapper as configuration and adds it to the new session; this
            // assumes the provider returned an IClientSession.
            var comAppConfigInfo = new ComWrapperAppConfigInfo(globalComWrapper);
            ((IClientSession) session).ApplicationConfiguration.AddConfiguration((IAppConfigInfo) comAppConfigInfo);
        }

        public void DestroyCurrentSession()
        {
            // Provider teardown happens only when a current session exists, but the stored account
            // and configuration are cleared either way.
            if (Session.Current != null)
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("DestroySession START");
                }

                var stopwatch = Stopwatch.StartNew();
                SessionProviderManager.Current.DestroyCurrentSession();
                stopwatch.Stop();

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("DestroySession END: '{0}'", stopwatch.Elapsed);
                }
            }

            lock (LockObj)
            {
                Account = null;
                Config = null;
            }
        }
    }
}
