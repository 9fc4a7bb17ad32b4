/*
 * Exposes to COM a downloader that fetches one log by its identifier from a log-storage API and
 * saves it as a file. Init opens a SQL Server connection and reads an optional log-storage address
 * setting. Execute passes the identifier to DownloadLog, which reads the customer's name and tax
 * code, looks up the log's end time, gets the API configuration (cached after its first build) and
 * writes the returned text to the given path. The open connection, the mode flag and the cached
 * configuration are shared state, so Init must run before Execute. Errors surface through ErrDesc
 * or are appended to a daily log file.
 */
using System;
using System.Data.SqlClient;
using System.IO;
using System.Runtime.InteropServices;
using SolraDex.Alyante.GDPR.IO.Swagger.Api;
using SolraDex.Alyante.GDPR.IO.Swagger.Client;
using SolraDex.Alyante.GDPR.IO.Swagger.Model;

namespace SolraDex.Alyante.GDPR.Downloader
{
    /// <summary>
    /// Interface COM clients bind to; each DispId fixes the dispatch number a late-bound caller
    /// uses for that member.
    /// </summary>
    [Guid("8f3cf3b5-37e0-45d6-8529-ca40aae065d0")]
    public interface ILogDownload
    {
        [DispId(1)]
        void Init(string connString, string nomeProgramma, string server, string database);

        [DispId(2)]
        bool Execute(string uuid, string path);

        [DispId(3)]
        string ErrDesc { get; }
    }

    /// <summary>
    /// With ClassInterfaceType.None, COM clients reach this class only through the ILogDownload
    /// interface.
    /// </summary>
    [Guid("8eaf98c1-01a5-483c-9878-4fc1cf8a2be8")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(ILogDownload))]
    public class LogDownload : ILogDownload
    {
        #region Private Fields
        string _server;
        string _database;
        string _nomeProgramma;

        private SqlConnection _conn;
        private long _lastLog;
        /// <summary>
        /// Starts empty so OpenConnection refuses to connect until Init has set it.
        /// </summary>
        string _connstring = "";
        /// <summary>
        /// Stays true unless CheckProductionMode finds the address setting.
        /// </summary>
        bool _isProductionMode = true;
        string _testUrl = "";
        /// <summary>
        /// Built on the first GetApiConfiguration call and reused for every later download.
        /// </summary>
        private Configuration _apiConfiguration;

        #endregion

        #region Property
        public string ErrDesc { get; internal set; }
        #endregion Property


        /// <summary>
        /// Open connection to the db.
        /// </summary>
        /// <returns></returns>
        private bool OpenConnection()
        {
            // Returns false without attempting a connection when Init has not supplied a
            // connection string.
            if (_connstring == "") return false;

            try
            {
                // Each call replaces the shared connection; any failure while opening is reported
                // only as false.
                _conn = new SqlConnection(_connstring);
                _conn.Open();

                return true;
            }
            catch
            {
                return false;
            }
        }


        private Configuration GetApiConfiguration()
        {
            // The configuration is built lazily, so the mode and test address must already be set
            // by Init before the first download.
            if (_apiConfiguration == null)
            {
                try
                {
                    if (_isProductionMode)
                    {
                        _apiConfiguration = new Configuration(
                                                new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                                                new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                                                new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                                                "https://log-storage.example/api/v1"
                        );
                    }
                    else
                    {
                        // The log-storage address of the company database (FW95 AGYOLOG_URL), as LogPrivacy (088) reads it.
                        _apiConfiguration = new Configuration(
                                                new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                                                new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                                                new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                                                _testUrl
                        );
                    }
                }
                catch (Exception ex)
                {
                    // On failure the field stays null, null is returned, and the next call tries
                    // to build the configuration again.
                    LogFileMessage(string.Format("Errore in GetApiConfiguration: {0}", ex.Message));
                }
            }
            return _apiConfiguration;
        }

        /// <summary>
        /// Returns 0 when a row is read and -1 when the table is empty or the query fails; only the
        /// first row is used, and the ref arguments are left unchanged otherwise.
        /// </summary>
        private int GeInfoCliente(ref string NomeCliente, ref string PIVA)
        {
            try
            {
                using (SqlCommand cmd = new SqlCommand(" SELECT FW62_RAGSOC, FW62_PIVACODFISC FROM FW62_CLIENTI ", _conn))
                {
                    using (SqlDataReader reader = cmd.ExecuteReader())
                    {
                        if (reader.Read())
                        {
                            NomeCliente = GetDBString(reader, "FW62_RAGSOC");
                            PIVA = GetDBString(reader, "FW62_PIVACODFISC");
                            return 0;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(string.Format("Errore in GeInfoCliente: {0}", ex.Message));
            }
            return -1;
        }

        private bool DownloadLog(string uuid, string path)
        {
            string privateKey = "";
            string aziendaNome = "";
            // If no customer row exists, privateKey stays an empty string and is still passed to
            // the API call.
            GeInfoCliente(ref aziendaNome, ref privateKey);


            // Only a log whose end time is recorded can be downloaded; a missing or unfinished one
            // falls through to the not-found message.
            using (SqlCommand cmd = new SqlCommand(" SELECT FW5Z_END FROM FW5Z_LPSENT WHERE FW5Z_UUID = @Uuid AND FW5Z_END IS NOT NULL ", _conn))
            {
                cmd.Parameters.AddWithValue("@Uuid", uuid);

                using (SqlDataReader reader = cmd.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        // The first column of the first matching row is cast directly, so the
                        // column must hold a date-time value.
                        DateTime endLog = (DateTime)reader[0];

                        DownloadApi apiDownload = new DownloadApi(GetApiConfiguration());
                        // The "yyyy-M-d" format writes month and day without leading zeros, for
                        // example month 3 rather than 03.
                        var column = apiDownload.GetLogByUUIDWithHttpInfo(uuid, endLog.ToString("yyyy-M-d"), "xml", privateKey);

                        // Overwrites any existing file at path with the response data cast to a
                        // string.
                        File.WriteAllText(path, (string)column.Data);
                        return true;
                    }
                }
            }
            ErrDesc = string.Format("Codice log {0} non trovato", uuid);
            return false;
        }


        /// <summary>
        /// The log-storage address setting of the company database, read as LogPrivacy (088) reads it: an AGYOLOG_URL
        /// row in FW95_SETTINGS points the download at that address instead of the production one.
        /// </summary>
        private void CheckProductionMode()
        {
            try
            {
                using (var command = new SqlCommand(" SELECT FW95_VALORE FROM FW95_SETTINGS WHERE FW95_CODICE = 'AGYOLOG_URL' ", _conn))
                using (SqlDataReader reader = command.ExecuteReader())
                {
                    // Any matching row switches to the test address, even when its value trims to
                    // an empty string.
                    if (reader.Read())
                    {
                        _testUrl = GetDBString(reader, "FW95_VALORE");
                        _isProductionMode = false;
                    }
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(string.Format("Errore in CheckProductionMode: {0}", ex.Message));
            }
        }


        #region Public Method
        /// <summary>
        /// Create connection to the db.
        /// </summary>
        /// <param name="connString">a connection string to the db.</param>
        /// <param name="nomeProgramma">program name.</param>
        /// <param name="server">hostname where is located the db.</param>
        /// <param name="database">db name.</param>
        public void Init(string connString, string nomeProgramma, string server, string database)
        {
            // Every exception here, including the one thrown after a failed connection, is caught
            // and not rethrown, so CheckProductionMode is skipped and the caller sees the problem
            // only when Execute fails.
            try
            {
                // MultipleActiveResultSets lets the single shared connection serve more than one
                // active reader.
                _connstring = string.Format("{0};MultipleActiveResultSets=True", connString);
                _nomeProgramma = nomeProgramma;
                _server = server;
                _database = database;

                if (!OpenConnection())
                {
                    LogFileMessage("Argomenti da riga di comando mancanti o dati di connessione non corretti.");
                    throw new Exception();
                }

                CheckProductionMode();
            }
            catch (Exception ex)
            {
            }
        }


        /// <summary>
        /// get a single log file from api server and download at a specific location.
        /// </summary>
        /// <param name="uuid">log identifier.</param>
        /// <param name="path">destination path.</param>
        /// <returns></returns>
        public bool Execute(string uuid, string path)
        {
            try
            {
                // Cleared first so a message from an earlier call does not survive a successful
                // download.
                ErrDesc = "";
                return DownloadLog(uuid, path);
            }
            catch (ApiException ex)
            {
                // API failures report both the message and the HTTP error code carried by
                // ApiException.
                ErrDesc = string.Format("{0} {1}", ex.Message, ex.ErrorCode);
            }
            catch (Exception ex)
            {
                ErrDesc = ex.Message;
            }
            return false;
        }
        #endregion Public Method


        /// <summary>
        /// logs an error message in a file.
        /// </summary>
        /// <param name="message"></param>
        private static void LogFileMessage(string message)
        {
            try
            {
                // Writes to a Temp folder two levels above the application base directory, one
                // file per day, each line prefixed with the time.
                File.AppendAllLines(AppDomain.CurrentDomain.BaseDirectory + "..\\..\\Temp\\LogPrivacy_" + DateTime.Now.ToString("yyyyMMdd") + ".log",
                    new string[] { DateTime.Now.ToString("HH:mm:ss") + " - [ERRORE] " + message });
            }
            catch (Exception ex)
            {
                // Do nothing
            }
        }

        /// <summary>
        /// Ritorna un valore estratto da un sql reader.
        /// </summary>
        /// <param name="reader">sql reader.</param>
        /// <param name="value">nome del campo in formato stringa.</param>
        /// <returns></returns>
        private string GetDBString(SqlDataReader reader, string value)
        {
            // A database null becomes an empty string; other values are cast to string and
            // trimmed, so a non-text column throws.
            return ((reader[value] is DBNull) ? "" : (string)reader[value]).Trim();
        }
    }
}
