/*
 * Runs an action periodically inside a freshly created user session. The constructor keeps clones
 * of the given session's account and configuration. Start packs them with the action into
 * TimerData and starts a System.Threading.Timer with a 5-second first delay and the configured
 * period. Each tick creates a session, checks the license and version, runs the action, and
 * destroys the current session in a finally block.
 */
using System;
using System.Diagnostics;
using System.Threading;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
    internal class TimerWithSessionInfo : ITimer, IDisposable
    {
        #region Private Constants and Variables
        private static readonly ILogManager Logger = FrameworkServices.Logger;
        #endregion

        private TimeSpan _interval;
        private readonly IUserAccount _account;
        private readonly IUserConfiguration _config;
        private readonly Action _action;
        private Timer _timer;

        /// <summary>
        /// Read only when Start builds the timer, so setting Interval after Start does not change
        /// the running period.
        /// </summary>
        TimeSpan ITimer.Interval
        {
            get { return _interval; }
            set { _interval = value; }
        }

        public TimerWithSessionInfo(IClientSession session, Action action)
        {
            if (session == null) throw new ArgumentNullException("session");
            if (action == null) throw new ArgumentNullException("action");

            // Default period of 60 seconds, used if Interval is not set before Start;
            // ExecutorManager sets 30.
            _interval = TimeSpan.FromSeconds(60);
            var account = session.UserAccount;
            var config = session.UserConfiguration;
            _account = (IUserAccount)account.Clone();
            _config = (IUserConfiguration)config.Clone();
            _action = action;
        }

        /// <summary>
        /// The session is destroyed after every tick, even when creation or the action fails;
        /// exceptions from the tick are logged and suppressed.
        /// </summary>
        private static void OnTimerElapsed(object state)
        {
            try
            {
                var data = (TimerData)state;

                // If creating the session fails, for example on an invalid license, the action is
                // skipped for this tick; the next tick tries again.
                InternalCreateSession(data);

                data.Action.Invoke();
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                    Logger.Error("ITimer.OnTimerElapsed: exception '{0}' suppressed", ex.Message);
            }
            finally
            {
                try
                {
                    if (Session.Current != null)
                    {
                        SessionProviderManager.Current.DestroyCurrentSession();
                    }
                } 
                catch(Exception ex)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("ITimer.OnTimerElapsed: exception '{0}' (thrown when disposing session) suppressed", ex.Message);
                }
            }
        }
        #region Timer Emulation

        void ITimer.Start()
        {
            var data = new TimerData(_account, _config, _action);
            // Callbacks run on thread-pool threads, so a tick that runs longer than the interval
            // can overlap the next one.
            this._timer = new Timer(OnTimerElapsed, data, TimeSpan.FromSeconds(5), _interval);
        }
        #endregion

        #region IDisposable
        public void Dispose()
        {
           _timer.Dispose();
           _timer = null;
        }
        #endregion

        #region Private Methods
        #region CreateSession
        private static void InternalCreateSession(TimerData data)
        {
            if (data == null) throw new ArgumentNullException("data");

            var account = data.Account;
            var config = data.Config;

            if (Logger.IsDebugEnabled()) Logger.Debug("ITimer.CreateSession START");
            var watch = Stopwatch.StartNew();

            // The session is created before the checks so they run inside it; if a check throws,
            // the finally block in OnTimerElapsed destroys that session.
            SessionProviderManager.Current.CreateSession(account, config);

            // license checking
            const long productId = 5070L;
            var license = LicenseChecker.CheckLicense(productId);
            // A null license result is not treated as invalid; only a returned license with
            // IsValid false stops the tick with InvalidLicenseException.
            if ((license != null) && !license.IsValid)
            {
                var message = string.Format("license '{0}' not valid", productId);
                if (Logger.IsErrorEnabled())
                    Logger.Error("LicenseChecker.CheckLicense: {0}", message);
                throw new InvalidLicenseException(message);
            }
            // Version checking
            VersionChecker.CheckVersion();

            watch.Stop();
            if (Logger.IsDebugEnabled()) Logger.Debug("ITimer.CreateSession END");
            if (Logger.IsInfoEnabled()) Logger.Info("ITimer.CreateSession: ElapsedTime='{0}'", watch.Elapsed);
        }
        #endregion

        /// <summary>
        /// Immutable bundle passed as the timer state, so the static callback gets the account,
        /// configuration and action without reaching back into the timer instance.
        /// </summary>
        private class TimerData
        {
            public TimerData(IUserAccount account, IUserConfiguration config, Action action)
            {
                if (account == null) throw new ArgumentNullException("account");
                if (config == null) throw new ArgumentNullException("config");
                if (action == null) throw new ArgumentNullException("action");

                Account = account;
                Config = config;
                Action = action;
            }

            public IUserAccount Account { get; private set; }
            public IUserConfiguration Config { get; private set; }
            public Action Action { get; private set; }
        }

        #endregion

    }
}
