using System;
using System.Data;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Data.Odbc;
using System.Data.Common;
using System.Diagnostics;

namespace TeamPortalWSClient
{
    /// <summary>
    /// Holds a single connection and command created by CreateDbObjects, which must run before any
    /// other method. Every call reuses the same command text and parameters, so calls must not
    /// overlap.
    /// </summary>
    public class TpDbHelper
    {
        private string _connectionstring = "";
        public string connectionstring
        {
            get { return _connectionstring; }
            set
            {
                // An empty string is ignored and the previous value kept.
                if (value != "")
                    _connectionstring = value;
            }
        }

        private DbProviderFactory _factory = null;

        public enum Providers
        {
            SqlServer,
            OleDB,
            ODBC,
            Oracle
        };

        public DbConnection connection
        {
            get { return _connection; }
        }

        public DbCommand command
        {
            get { return _command; }
        }

        private DbConnection _connection;
        private DbCommand _command;

        /// <summary>
        /// Providers.Oracle matches no case. _factory then stays null, or keeps an earlier factory,
        /// and on null the next line throws.
        /// </summary>
        public void CreateDbObjects(string connectString, Providers providerList)
        {
            ///Helper to ProviderFactory
            switch (providerList)
            {
                case Providers.SqlServer:
                    _factory = System.Data.SqlClient.SqlClientFactory.Instance;
                    break;
                case Providers.OleDB:
                    _factory = System.Data.OleDb.OleDbFactory.Instance;
                    break;
                case Providers.ODBC:
                    _factory = System.Data.Odbc.OdbcFactory.Instance;
                    break;
            }
            ///creating command and connection objects
            _connection = _factory.CreateConnection();
            _command = _factory.CreateCommand();
            _connection.ConnectionString = connectString;
            // The command is bound to the connection once here; the execute methods only set its
            // text and type.
            _command.Connection = this.connection;
        }

        /// <summary>
        /// Parameters stay on the shared command until the next execute or GetDataSet call clears
        /// them in its finally block, so they must be added just before that call. Returns the
        /// parameter's index.
        /// </summary>
        public int AddParameter(string name, object value)
        {
            DbParameter dbparam = _factory.CreateParameter();
            dbparam.ParameterName = name;
            dbparam.Value = value;
            return command.Parameters.Add(dbparam);
        }

        public int AddParameter(DbParameter parameter)
        {
            return command.Parameters.Add(parameter);
        }

        /// <summary>
        /// A transaction needs an open connection, so a closed one is opened first.
        /// </summary>
        private void BeginTransaction()
        {
            if (this.connection.State == ConnectionState.Closed)
            {
                this.connection.Open();
            }
            this.command.Transaction = this.connection.BeginTransaction();
        }

        /// <summary>
        /// Commit and rollback both close the connection, so each transactional call leaves it
        /// closed.
        /// </summary>
        private void CommitTransaction()
        {
            this.command.Transaction.Commit();
            this.connection.Close();
        }

        private void RollbackTransaction()
        {
            DbTransaction transaction = this.command.Transaction;
            if (transaction != null && transaction.Connection != null)
            {
                transaction.Rollback();
            }
            this.connection.Close();
        }

        /// <summary>
        /// Mantieto solo per eventuali modifiche o inserimenti il metodo deve tornare il numero di linee aggiornate
        /// </summary>
        /// <param name="query"></param>
        /// <param name="commandtype"></param>
        /// <returns></returns>
        public int ExecuteNonQuery(string query, CommandType commandtype)
        {
            ///assigning a query and commandtype to a commands
            command.CommandText = query;
            command.CommandType = commandtype;
            // For SqlClient, ExecuteNonQuery yields -1 for statements that change no rows.
            // Otherwise the result is the number of affected rows.
            int result = -1;
            try
            {
                ///opening a connection
                if (this.connection.State == ConnectionState.Closed)
                {
                    this.connection.Open();
                }
                ///begining a transaction
                BeginTransaction();

                ///executing the query
                result = command.ExecuteNonQuery();

                ///after executing the query commit a update to database
                CommitTransaction();
            }
            catch (Exception)
            {
                ///if query throw a exception rollback operation
                RollbackTransaction();
                // Rethrows the original exception after the rollback; parameters are still cleared
                // in finally.
                throw;
            }
            finally
            {
                ///cleaning the parameters
                command.Parameters.Clear();

                ///closing the connection of database
                if (connection.State == ConnectionState.Open)
                {
                    // Runs only if the connection is still open. After a commit or rollback it is
                    // already closed.
                    connection.Close();
                    connection.Dispose();
                }
            }
            //returning the result of executeNonQuery
            return result;
        }

        /// <summary>
        /// Runs in its own transaction and returns the first column of the first row, or null when
        /// there is no row.
        /// </summary>
        public object ExecuteScalar(string query, CommandType commandtype, ConnectionState connectionstate)
        {
            ///assigning a query and commandtype to a commands
            command.CommandText = query;
            command.CommandType = commandtype;
            object scalarValue = null;
            try
            {
                ///opening a connection
                if (this.connection.State == ConnectionState.Closed)
                {
                    this.connection.Open();
                }
                ///begining a transaction
                BeginTransaction();

                ///executing the query
                scalarValue = command.ExecuteScalar();

                ///after executing the query commit a update to database
                CommitTransaction();
            }
            catch (Exception ex)
            {
                ///if query throw a exception rollback operation
                RollbackTransaction();
                throw ex;
            }
            finally
            {
                ///cleaning the parameters
                command.Parameters.Clear();

                ///closing the connection of database
                if (connection.State == ConnectionState.Open)
                {
                    connection.Close();
                    connection.Dispose();
                    command.Dispose();
                }
            }
            //returning the result of executeScalar
            return scalarValue;
        }

        /// <summary>
        /// With ConnectionState.Open the connection closes when the reader is closed; otherwise the
        /// caller must close it. The connection is left open here because the reader still needs
        /// it.
        /// </summary>
        public DbDataReader ExecuteReader(string query, CommandType commandtype, ConnectionState connectionstate)
        {
            ///assigning a query and commandtype to a commands
            command.CommandText = query;
            command.CommandType = commandtype;

            DbDataReader dbreader = null;

            try
            {
                ///opening a connection
                if (this.connection.State == ConnectionState.Closed)
                {
                    this.connection.Open();
                }
                ///setting executing a reader and closing it after the operation
                if (connectionstate == ConnectionState.Open)
                {
                    dbreader = command.ExecuteReader(CommandBehavior.CloseConnection);
                }
                else
                {
                    dbreader = command.ExecuteReader();
                }
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                ///clenaing parameters
                command.Parameters.Clear();
            }
            //return a reader data
            return dbreader;
        }

        /// <summary>
        /// Fill opens a closed connection and closes it again by itself, so the close in finally
        /// applies only when the connection was already open.
        /// </summary>
        public DataSet GetDataSet(string query, CommandType commandtype)
        {
            DbDataAdapter adapter = _factory.CreateDataAdapter();
            command.CommandText = query;
            command.CommandType = commandtype;
            adapter.SelectCommand = command;
            DataSet dataSet = new DataSet();
            try
            {
                adapter.Fill(dataSet);
            }
            catch (Exception ex)
            {
                Debug.WriteLine(ex.Message+ex.StackTrace);
                throw ex;
            }
            finally
            {
                command.Parameters.Clear();
                if (connection.State == ConnectionState.Open)
                {
                    connection.Close();
                    connection.Dispose();
                    command.Dispose();
                }
            }
            return dataSet;
        }
    }
}
