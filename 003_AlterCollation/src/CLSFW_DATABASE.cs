/*
 * Wraps one ADO.NET provider connection plus at most one open transaction behind a small
 * open/close/transaction API. The constructor resolves a provider factory from the driver enum and
 * creates an unopened connection, and that connection object is then reused. Open uses either an
 * explicit connection string or, for SQL Server when none is set, one built from the stored
 * server, database and credential fields. BeginTransaction needs Open first, and Commit or
 * Rollback needs BeginTransaction first. Only SQL Server can be selected.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.Common;

namespace AlterCollation
{
    /// <summary>
    /// Holds the connection and transaction; callers must call Dispose to release them, since there
    /// is no finalizer.
    /// </summary>
    internal class CLSFW_DATABASE
    {
        public enum EnumDataBaseDriver
        {
            SQLSERVER = 0,
            OLEDB = 1,
            ODBC = 2,
            ORACLE = 3
        }

        private string pServer;
        private CLSFW_DATABASE.EnumDataBaseDriver pDriver;
        private string pUsername;
        private string pPassword;
        private string pDatabase;
        /// <summary>
        /// Set only by Open and Close; the guards in Open, Close and BeginTransaction read this
        /// flag, not DbConnection.State.
        /// </summary>
        private bool pIsConnected;
        /// <summary>
        /// Once Open fills this from the parameters it stays set, so later changes to Server,
        /// Username, Password or Database are not used unless SetConnectionString replaces it with
        /// an empty value first.
        /// </summary>
        private string pConnectionString;

        private System.Data.Common.DbProviderFactory ProvFactory;
        private System.Data.Common.DbConnection DbConnection;
        /// <summary>
        /// Null whenever no transaction is pending; Commit and Rollback reset it to null so a
        /// second Commit throws instead of reusing it.
        /// </summary>
        private System.Data.Common.DbTransaction DbTransaction;
        /// <summary>
        /// Indexed by the numeric driver value, so the order must match EnumDataBaseDriver:
        /// SQLSERVER = 0 selects "System.Data.SqlClient".
        /// </summary>
        private string[] DBDriverString = new string[] { "System.Data.SqlClient", "System.Data.OleDb", "System.Data.Odbc", "System.Data.OracleClient" };

        protected bool disposed;


        // ============================================================================
        // Proprietà dati
        // ============================================================================
        public string Server
        {
            get { return pServer; }
            set { pServer = value; }
        }

        public CLSFW_DATABASE.EnumDataBaseDriver Driver
        {
            get { return pDriver; }
            // Settable only inside the assembly or by subclasses; a change recreates the factory
            // and connection through SetDriver.
            protected internal set
            {
                // Any value other than SQLSERVER throws before the field is touched, so pDriver
                // never holds another driver.
                if (value !=  CLSFW_DATABASE.EnumDataBaseDriver.SQLSERVER)
                    throw new Exception("CLSFW_DATABASE: Driver non supportato");

                if (!pIsConnected)
                {
                    pDriver = value;
                    SetDriver();
                }
                else
                    throw new Exception("CLSFW_DATABASE: Connessione Attiva impossibile cambiare il driver");
            }
        }

        public string Username
        {
            get { return pUsername; }
            set { pUsername = value; }
        }

        public string Password
        {
            get { return pPassword; }
            set { pPassword = value; }
        }

        public string Database
        {
            get { return pDatabase; }
            set { pDatabase = value; }
        }

        public bool IsConnected
        {
            get { return pIsConnected; }
        }

        public string ConnectionString
        {
            get { return pConnectionString; }
        }


        // ============================================================================
        // Funzioni pubbliche
        // ============================================================================
        public CLSFW_DATABASE()
        {
            // SQL Server is the default driver, so a new instance already has a factory and a
            // closed connection.
            pDriver = EnumDataBaseDriver.SQLSERVER;

            // Errors from the factory lookup are ignored here; DbConnection then stays null and a
            // later Open fails on it.
            try
            {
                SetDriver();
            }
            catch (Exception) { }
        }

        public void SetConnectionString(string ConnectionString)
        {
            pConnectionString = ConnectionString;
        }

        public void SetConnectionParameter(string Server, string Username, string Password, string Database)
        {
            pServer = Server;
            pUsername = Username;
            pPassword = Password;
            pDatabase = Database;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// The flag is set even when disp is false, so a later Dispose(true) will skip the cleanup.
        /// </summary>
        protected virtual void Dispose(bool disp)
        {
            if (!disposed && disp)
            {
                // The pending transaction is disposed before the connection is closed.
                if (DbTransaction != null) DbTransaction.Dispose();

                if (DbConnection != null)
                {
                    if (DbConnection.State == ConnectionState.Open) DbConnection.Close();
                    DbConnection.Dispose();
                }

                DbTransaction = null;
                DbConnection = null;
                ProvFactory = null;
            }

            disposed = true;
        }


        public void Open()
        {
            // An empty or null connection string is replaced by one built from the four
            // parameters; a string set earlier is used unchanged.
            if ((pDriver ==  CLSFW_DATABASE.EnumDataBaseDriver.SQLSERVER) && (string.IsNullOrEmpty(pConnectionString)))
            {
                pConnectionString = GetSQLConnection();
            }

            if (pIsConnected)
                throw new Exception("CLSFW_DATABASE: Connessione già attiva");

            try
            {
                // The connection string is assigned on each Open, so a closed instance can be
                // reopened with a new string.
                DbConnection.ConnectionString = pConnectionString;
                DbConnection.Open();
                pIsConnected = true;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        public void Close()
        {
            if (!IsConnected)
                throw new Exception("CLSFW_DATABASE: Connessione non attiva");

            try
            {
                DbConnection.Close();
                pIsConnected = false;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        public void BeginTransaction()
        {
            if (!pIsConnected)
                throw new Exception("CLSFW_DATABASE: Nessuna connessione attiva");

            try
            {
                // Only one transaction field exists, so a second BeginTransaction call overwrites
                // the reference to the first.
                DbTransaction = DbConnection.BeginTransaction();
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        public void CommitTransaction()
        {
            if (DbTransaction == null)
                throw new Exception("CLSFW_DATABASE: Nessuna transazione attiva");

            try
            {
                DbTransaction.Commit();
                DbTransaction = null;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        public void RollbackTransaction()
        {
            if (DbTransaction == null)
                throw new Exception("CLSFW_DATABASE: Nessuna transazione attiva");

            try
            {
                DbTransaction.Rollback();
                DbTransaction = null;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// The command belongs to the shared connection; its Transaction property is not set here.
        /// </summary>
        public System.Data.Common.DbCommand GetCommand()
        {
            return DbConnection.CreateCommand();
        }


        // ============================================================================
        // Funzioni di utility
        // ============================================================================
        private string GetSQLConnection()
        {
            string ConnectionString = null;

            SqlConnectionStringBuilder SSConnection = new SqlConnectionStringBuilder();
            // Keeps the password in the connection string returned after the connection opens.
            SSConnection.PersistSecurityInfo = true;
            SSConnection.DataSource = pServer;
            SSConnection.InitialCatalog = pDatabase;
            SSConnection.Password = pPassword;
            SSConnection.UserID = pUsername;

            ConnectionString = SSConnection.ToString();
            // The builder is cleared only after ToString has captured the finished string.
            SSConnection.Clear();

            return ConnectionString;
        }

        private void SetDriver()
        {
            // Creates a new, unopened connection each time, replacing any earlier one without
            // closing it.
            ProvFactory = System.Data.Common.DbProviderFactories.GetFactory(DBDriverString[((int)pDriver)]);
            DbConnection = ProvFactory.CreateConnection();
        }
    }
}
