/*
 * Manages one database connection per provider instance: a subclass builds Connection from a
 * connection string in CreateConnection, normally reached through InitializeProvider, and callers
 * then get scoped access through Wrap. Wrappers share a counter on the provider, so with nested
 * wraps the first wrapper created opens the connection and the last one disposed closes it,
 * letting nested work reuse one connection. Static helpers fill connection-string defaults and
 * build TransactionOptions, and both take their timeout from one application setting that is read
 * once and cached for the process. Disposing the provider disposes the connection, while
 * ResetProvider only drops the reference.
 */
using System;
using System.Configuration;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Threading;
using System.Transactions;
using SolraDex.AlyCE.Common.Cache;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Shared.Diagnostics;
using IsolationLevel = System.Transactions.IsolationLevel;

namespace SolraDex.AlyCE.Common.Authentication
{
    public abstract class AbstractConnectionProvider : IConnectionProvider, IWithConnectionString
    {
        #region Constructor

        protected AbstractConnectionProvider()
        {
        }

        #endregion

        #region events

        #endregion

        #region public members

        #region properties
        #endregion

        #region methods

        /// <summary>
        /// Subclasses build the connection here and assign it to Connection; OpenConnections,
        /// CloseConnections and Wrap all dereference Connection, so they fail if this has not run.
        /// </summary>
        public abstract void CreateConnection(string connectionString);

        /// <summary>
        /// Changes the builder in place: it turns MultipleActiveResultSets on, sets the connect
        /// timeout to the cached transaction timeout in seconds, and supplies an Application Name
        /// tied to the current user unless the string already names one.
        /// </summary>
        protected static void ApplyDefaults(System.Data.Common.DbConnectionStringBuilder builder)
        {
            if (null == builder)
                throw new ArgumentNullException("builder");

            builder["MultipleActiveResultSets"] = true;
            // With the setting at 120 this writes 120; when the setting is absent it writes the
            // TransactionManager default timeout in seconds.
            builder["Connection Timeout"] = Convert.ToInt32(TransactionTimeout.TotalSeconds);
            var application = builder["Application Name"] as string;

            // A SqlConnectionStringBuilder reports this provider name when no Application Name was
            // given, so the value is treated like an empty one and not as an explicit choice.
            if (String.Equals(".Net SqlClient Data Provider", application, StringComparison.OrdinalIgnoreCase))
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("AbstractConnectionProvider.ApplyDefaults: default 'Application Name' value '{0}' invalidated", ".Net SqlClient Data Provider");

                application = null;
            }

            // The fallback needs an active server session, and a missing user account or an empty
            // user name is rejected with InvalidOperationException.
            if (String.IsNullOrEmpty(application))
            {
                var identity = ServerSession.Current.UserAccount;
                if (null == identity)
                {
                    if (Logger.IsErrorEnabled())
                        Logger.Error("AbstractConnectionProvider.ApplyDefaults: '{0}'", "invalid session: user account null");

                    throw new InvalidOperationException("invalid session: user account null");
                }

                if (String.IsNullOrEmpty(identity.UserName))
                {
                    if (Logger.IsErrorEnabled())
                        Logger.Error("AbstractConnectionProvider.ApplyDefaults: '{0}'", "invalid session: user account invalid");

                    throw new InvalidOperationException("invalid session: user account invalid");
                }

                // For a user named abc this gives StartupWEBAPI_abc.
                application = String.Format("StartupWEBAPI_{0}", identity.UserName);

                if (Logger.IsInfoEnabled())
                    Logger.Info("ConnectionString.ApplicationName NULL: applied default value '{0}'", application);

                builder["Application Name"] = application;
            }
            else
            {
                if (Logger.IsInfoEnabled())
                    Logger.Info("ConnectionString.ApplicationName FOUND: applied explicit value '{0}'", application);
            }
        }

        /// <summary>
        /// Passes empty strings, so the result always uses ReadCommitted and the configured
        /// TransactionTimeout.
        /// </summary>
        public static TransactionOptions GetTransactionOptions()
        {
            var connectionInfoIsolationLevel = String.Empty;
            var connectionInfoTransactionTimeout = String.Empty;

            return GetTransactionOptions(connectionInfoIsolationLevel, connectionInfoTransactionTimeout);
        }

        #endregion

        #endregion

        #region private members

        /// <summary>
        /// Cache for TransactionTimeout; it stays null until the first read, and after that the
        /// setting is not read again.
        /// </summary>
        static TimeSpan? _transactionTimeout;

        protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        /// <summary>
        /// Reads Alyante_TransactionTimeoutSeconds as unsigned whole seconds, so "120" gives two
        /// minutes. A missing value, or text such as "-5" or "2.5", falls back to
        /// TransactionManager.DefaultTimeout. The result is stored in _transactionTimeout, and
        /// later calls return it directly.
        /// </summary>
        private static TimeSpan TransactionTimeout
        {
            get
            {
                if (_transactionTimeout.HasValue)
                    return _transactionTimeout.Value;

                var secondsTimeout = ConfigurationManager.AppSettings.Get("Alyante_TransactionTimeoutSeconds");
                if (String.IsNullOrEmpty(secondsTimeout))
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("'AppSetting'.'{0}' NOT FOUND: default value '{1}' used", "Alyante_TransactionTimeoutSeconds", TransactionManager.DefaultTimeout);

                    _transactionTimeout = TransactionManager.DefaultTimeout;
                }
                else
                {
                    uint seconds;
                    if (!UInt32.TryParse(secondsTimeout, out seconds))
                    {
                        if (Logger.IsWarnEnabled())
                            Logger.Warn("'AppSetting'.'{0}' ERROR: unparsable value '{1}' found, default value '{2}' used", "Alyante_TransactionTimeoutSeconds", secondsTimeout, TransactionManager.DefaultTimeout);

                        _transactionTimeout = TransactionManager.DefaultTimeout;
                    }
                    else
                    {
                        if (Logger.IsInfoEnabled())
                            Logger.Info("'AppSetting'.'{0}' FOUND: explicit value '{1}' used", "Alyante_TransactionTimeoutSeconds", secondsTimeout);

                        _transactionTimeout = TimeSpan.FromSeconds(seconds);
                    }
                }

                if (Logger.IsDebugEnabled())
                    Logger.Debug("'AppSetting'.'{0}' SET: current value '{1}' ", "Alyante_TransactionTimeoutSeconds", _transactionTimeout);

                return _transactionTimeout.Value;
            }
        }

        /// <summary>
        /// Opens only when the state is not Open, so calling it on an open connection does nothing;
        /// the first wrapper calls it.
        /// </summary>
        public virtual void OpenConnections()
        {
            var traceMode = Logger.IsTraceEnabled();

            if (traceMode) Logger.Trace("Opening connections...");

            if (Connection.State != ConnectionState.Open)
            {
                if (traceMode) Logger.Trace("Opening connection...");

                Connection.Open();

                if (traceMode) Logger.Trace("Connection opened");
            }

            if (traceMode) Logger.Trace("Connections opened");
        }

        /// <summary>
        /// Closes in any state other than Closed, Broken included; the last wrapper to be disposed
        /// calls it.
        /// </summary>
        public virtual void CloseConnections()
        {
            var traceMode = Logger.IsTraceEnabled();

            if (traceMode) Logger.Trace("Closing connections...");

            if (Connection.State != ConnectionState.Closed)
            {
                if (traceMode) Logger.Trace("Closing connection...");

                Connection.Close();

                if (traceMode) Logger.Trace("Connection closed");
            }

            if (traceMode) Logger.Trace("Connections closed");
        }

        /// <summary>
        /// Only stored; nothing in this class reads it.
        /// </summary>
        string IWithConnectionString.RealConnectionString { get; set; }

        public System.Data.Common.DbConnection Connection { get; protected set; }

        /// <summary>
        /// An empty isolation string keeps ReadCommitted; other text is parsed and falls back to
        /// ReadCommitted if it cannot be read.
        /// </summary>
        private static TransactionOptions GetTransactionOptions(string connectionInfoIsolationLevel, string connectionInfoTransactionTimeout)
        {
            var isolationLevel = IsolationLevel.ReadCommitted;
            if (!String.IsNullOrEmpty(connectionInfoIsolationLevel))
            {
                isolationLevel = ParseIsolationLevel(connectionInfoIsolationLevel);
            }

            var transactionTimeout = TransactionTimeout;

            var transactionOptions = new TransactionOptions
            {
                IsolationLevel = isolationLevel,
                Timeout = transactionTimeout
            };

            return transactionOptions;
        }

        /// <summary>
        /// Parsing ignores case, so "serializable" yields Serializable; any failure, such as an
        /// unknown name, returns ReadCommitted instead of throwing.
        /// </summary>
        private static IsolationLevel ParseIsolationLevel(string isolationLevelStringFormat)
        {
            try
            {
                return (IsolationLevel)Enum.Parse(typeof(IsolationLevel), isolationLevelStringFormat, true);
            }
            catch
            {
                return IsolationLevel.ReadCommitted;
            }
        }

        /// <summary>
        /// Treats the text as whole seconds: one second is 10,000,000 ticks, so "30" gives
        /// 300,000,000 ticks, which is 30 s. Non-numeric or out-of-range text returns
        /// TransactionManager.DefaultTimeout.
        /// </summary>
        private static TimeSpan ParseTransactionTimeout(string transactionTimeoutStringFormat)
        {
            try
            {
                return new TimeSpan(long.Parse(transactionTimeoutStringFormat) * 10000000);
            }
            catch
            {
                return TransactionManager.DefaultTimeout;
            }
        }

        #endregion

        #region IWithDbConnection Members

        /// <summary>
        /// Requires session.UserConfiguration; if it is null, the error is logged and
        /// AlyCEException is thrown with UserSessionNotValid. Otherwise its connection string goes
        /// to the subclass's CreateConnection.
        /// </summary>
        public virtual void InitializeProvider(ISession session)
        {
            var userConfiguration = session.UserConfiguration;
            if (null == userConfiguration)
            {
                if (Logger.IsErrorEnabled())
                    Logger.Error("AbstractConnectionProvider.InitializeProvider: Invalid session => UserConfiguration 'NULL'");
                throw new AlyCEException(MessageCodes.UserSessionNotValid);
            }

            CreateConnection(userConfiguration.ConnectionString);
        }

        /// <summary>
        /// Drops the reference without closing or disposing the connection; InitializeProvider must
        /// run again before Connection is used.
        /// </summary>
        public virtual void ResetProvider()
        {
            Connection = null;
        }

        #region IConnectionProvider Members

        /// <summary>
        /// Each call returns a new wrapper that takes part in the shared open count. Every wrapper
        /// must be disposed, for example with a using block, or the count never falls back and the
        /// connection stays open.
        /// </summary>
        public IWrappedConnectionProvider Wrap()
        {
            return new WrappedConnectionProvider(this);
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Counted handle on the provider's connection. With two nested wraps the counter goes from
        /// 0 to 1 (opens) and from 1 to 2 (no open), then on disposal from 2 to 1 (no close) and
        /// from 1 to 0 (closes).
        /// </summary>
        sealed class WrappedConnectionProvider : IWrappedConnectionProvider
        {
            readonly AbstractConnectionProvider _provider;

            internal WrappedConnectionProvider(AbstractConnectionProvider provider)
            {
                if (provider == null)
                    throw new ArgumentNullException("provider");

                _provider = provider;

                var traceMode = AbstractConnectionProvider.Logger.IsTraceEnabled();

                if (_provider._currentOpenedConnectionsCounter == 0)
                {
                    _provider.OpenConnections();

                    if (traceMode)
                        AbstractConnectionProvider.Logger.Trace("OpenConnections called");
                }
                else
                {
                    if (traceMode)
                        AbstractConnectionProvider.Logger.Trace("OpenConnections ignored: parent wrapper should handle connection LifeCycle");
                }

                // The increment comes after opening, so if Open throws, the counter stays at zero
                // and the next wrapper tries again.
                Interlocked.Increment(ref _provider._currentOpenedConnectionsCounter);
            }

            public System.Data.Common.DbConnection Connection
            {
                get { return _provider.Connection; }
            }

            #region IDisposable Members

            public void Dispose()
            {
                Dispose(true);

                GC.SuppressFinalize(this);
            }

            private void Dispose(bool disposing)
            {
                // _disposed stops a repeated Dispose from decrementing the shared counter twice.
                if (!_disposed)
                {
                    if (disposing)
                    {
                        var traceMode = AbstractConnectionProvider.Logger.IsTraceEnabled();

                        // Only the wrapper that sees a count of 1 closes; the decrement that
                        // follows brings the count back to 0.
                        if (_provider._currentOpenedConnectionsCounter == 1)
                        {
                            _provider.CloseConnections();

                            if (traceMode)
                                AbstractConnectionProvider.Logger.Trace("CloseConnections called");
                        }
                        else
                        {
                            if (traceMode)
                                AbstractConnectionProvider.Logger.Trace("CloseConnections ignored: parent wrapper should handle connection LifeCycle");
                        }

                        Interlocked.Decrement(ref _provider._currentOpenedConnectionsCounter);
                    }
                }

                _disposed = true;
            }

            #endregion

            private bool _disposed;
        }

        #endregion

        #endregion

        /// <summary>
        /// Number of live wrappers, shared by every wrapper of this provider.
        /// </summary>
        int _currentOpenedConnectionsCounter = 0;

        #region IDisposable Members

        /// <summary>
        /// Performs application defined tasks associated with freeing, releasing, or resetting unmanaged resources.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);

            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Disposes Connection if one was created; _disposed keeps a second call from disposing it
        /// again.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (false == _disposed)
            {
                if (Connection != null)
                    Connection.Dispose();
            }

            _disposed = true;
        }

        private bool _disposed;

        #endregion
    }
}
