using System;
using System.Data;
using Npgsql;

namespace WPF_Dispatch
{
    /// <summary>
    /// The connection to the portal database (PostgreSQL) where the web portal caches the session data
    /// of its clients (table bp098_tbcache, see sql/bp098_tbcache.sql); the pipes read it by token.
    /// </summary>
    internal sealed class CPostgreSql : IDisposable
    {
        private static readonly Lazy<CPostgreSql> Single = new Lazy<CPostgreSql>(() => new CPostgreSql());

        private CPostgreSql()
        {
            Connection = new NpgsqlConnection();
        }

        public static CPostgreSql Instance
        {
            get { return Single.Value; }
        }

        public NpgsqlConnection Connection { get; private set; }

        /// <summary>Opens the connection; userAndPassword is "user@password". False when open.</summary>
        public bool Connect(string host, ushort port, string userAndPassword, string database)
        {
            try
            {
                if (Connection.State != ConnectionState.Closed) Connection.Close();
                var credentials = (userAndPassword ?? "").Split(new[] { '@' }, 2);
                Connection.ConnectionString = new NpgsqlConnectionStringBuilder
                {
                    Host = host,
                    Port = port,
                    Username = credentials[0],
                    Password = credentials.Length > 1 ? credentials[1] : "",
                    Database = database
                }.ConnectionString;
                Connection.Open();
                return false;
            }
            catch (Exception ex)
            {
                CGlobalLog.Globallog?.Error("PostgreSQL {0}:{1}/{2}: {3}", host, port, database, ex.Message);
                return true;
            }
        }

        /// <summary>Runs a command on the open connection; the number of rows it changed.</summary>
        public int ExecCommand(string sql)
        {
            using (var command = new NpgsqlCommand(sql, Connection))
                return command.ExecuteNonQuery();
        }

        public void Dispose()
        {
            try
            {
                Connection.Close();
            }
            catch (Exception)
            {
            }
        }
    }
}
