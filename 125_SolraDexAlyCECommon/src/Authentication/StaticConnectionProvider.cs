/*
 * Builds a SQL Server connection from a named entry in ConnectionInfoSettings instead of from a
 * connection string passed in. Either constructor supplies the entry name, taken from the current
 * ServerSession's UserConfiguration or from the caller, and InternalCreate looks it up and keeps
 * it. CreateConnection then fills a provider-built builder from that entry, applies shared
 * defaults and an optional timeout, and stores the result as both Connection and
 * RealConnectionString.
 */
using System;
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Common.Authentication
{
    public class StaticConnectionProvider : AbstractConnectionProvider
    {
        /// <summary>
        /// Both constructors call InternalCreate, which throws unless the lookup succeeds, so every
        /// constructed instance holds a non-null entry.
        /// </summary>
        private ConnectionInfoElement _connectionInfo;

        public StaticConnectionProvider()
        {
            // Needs a current session; a null UserConfiguration is rejected before any lookup.
            var userConfiguration = ServerSession.Current.UserConfiguration;
            if (userConfiguration == null)
            {
                throw new InvalidOperationException("Invalid session: UserConfiguration null");
            }

            InternalCreate(userConfiguration.ConnectionStringName);
        }

        public StaticConnectionProvider(string connectionStringName)
        {
            InternalCreate(connectionStringName);
        }

        private void InternalCreate(string connectionStringName)
        {
            // Null and empty names are both rejected with ArgumentNullException.
            if (string.IsNullOrEmpty(connectionStringName))
            {
                throw new ArgumentNullException("connectionStringName");
            }

            // A name with no matching entry yields null here, which becomes an ArgumentException
            // naming that name.
            var connectionInfo = ConnectionInfoSettings.Connections[connectionStringName];
            if (connectionInfo == null)
            {
                throw new ArgumentException( string.Format("Invalid session: ConnectionString null for ConnectionStringName '{0}'", connectionStringName), "connectionStringName");
            }

            _connectionInfo = connectionInfo;
        }

        protected string DecryptedConnectionServer
        {
            get
            {
                if (_connectionInfo != null)
                {
                    return _connectionInfo.Server;
                }

                return null;
            }
        }

        protected string DecryptedConnectionCatalog
        {
            get
            {
                if (_connectionInfo != null)
                {
                    return _connectionInfo.Catalog;
                }

                return null;
            }
        }

        protected string DecryptedConnectionUser
        {
            get
            {
                if (_connectionInfo != null)
                {
                    return _connectionInfo.User;
                }

                return null;
            }
        }

        protected string DecryptedConnectionPassword
        {
            get
            {
                if (_connectionInfo != null)
                {
                    return _connectionInfo.Password;
                }

                return null;
            }
        }

        public override void CreateConnection(string unusedConnectionString)
        {
            // One connection per provider: a call after Connection is set throws rather than
            // replacing it.
            if (this.Connection != null)
            {
                throw new ArgumentException("expected method call only when connection is null");
            }

            var connectionFactory = System.Data.Common.DbProviderFactories.GetFactory("System.Data.SqlClient");

            if (connectionFactory == null)
            {
                throw new Exception("DbProviderFactory built a null DbProviderFactory");
            }

            var connectionString = connectionFactory.CreateConnectionStringBuilder();

            if (connectionString == null)
            {
                throw new Exception("DbProviderFactory built a null DbConnectionStringBuilder");
            }

            connectionString["Server"] = DecryptedConnectionServer;
            connectionString["Initial Catalog"] = DecryptedConnectionCatalog;
            connectionString["User ID"] = DecryptedConnectionUser;
            connectionString["password"] = DecryptedConnectionPassword;

            // This runs before the timeout step, so a timeout set below replaces any Connect
            // Timeout this call may have put in the builder.
            AbstractConnectionProvider.ApplyDefaults(connectionString);

            var timeoutAsString = _connectionInfo == null ? string.Empty : _connectionInfo.ConnectionTimeout;

            // An empty or missing ConnectionTimeout leaves the key untouched. A value that doesn't
            // parse as an integer, such as "abc", falls back to 15, while "30" sets 30.
            if (!string.IsNullOrEmpty(timeoutAsString))
            {
                int timeout;
                if (!int.TryParse(timeoutAsString, out timeout))
                {
                    timeout = 15;
                }

                connectionString["Connect Timeout"] = timeout;
            }

            var connection = connectionFactory.CreateConnection();
            if (connection == null)
            {
                throw new Exception("DbProviderFactory built a null DbConnection");
            }

            // The same built string goes to the connection and, through IWithConnectionString, to
            // RealConnectionString, so the two stay identical.
            connection.ConnectionString = connectionString.ConnectionString;

            ((IWithConnectionString)this).RealConnectionString = connectionString.ConnectionString;

            this.Connection = connection;
        }
    }
}
