/*
 * Collects privacy audit rows from a SQL Server table, checks their hash chain and posts them in
 * batches to a remote log service, recording each attempt in a send table. Main builds a
 * LogPrivacyLib from four arguments, and the constructor opens one shared connection and picks the
 * production or test endpoint. Execute then runs the gates, reads up to MAX_ROWS rows and sends
 * them; on success it deletes the sent rows and saves the last hash. The connection, the last row
 * ID read and the running chain hash are instance state shared between these steps, so
 * ReadLogPrivacy must precede DeleteLog and UpdateSentLog. Errors go to a daily text file instead
 * of leaving Main.
 */
using System;
using System.Data.SqlClient;
using System.Data;

using System.IO;
using System.Xml;
using RestSharp;
using Solradex.LU;
using SolraDex.Alyante.Security;
using SolraDex.Alyante.GDPR.IO.Swagger.Api;
using SolraDex.Alyante.GDPR.IO.Swagger.Client;

using SolraDex.Alyante.GDPR.IO.Swagger.Model;

namespace SolraDex.Alyante.GDPR
{
    /// <summary>
    /// Holds only the process entry point.
    /// </summary>
    public static class LogPrivacy
    {
        /// <summary>
        /// Expects exactly four arguments in this order: connection string, program name, server
        /// name and database name. Any other count is logged and the process exits without work. A
        /// failed connection makes the constructor throw, which lands in the catch below.
        /// </summary>
        static void Main(string[] args)
        {
            try
            {
                if (args.Length != 4)
                {
                    LogPrivacyLib.LogFileMessage("Argomenti da riga di comando mancanti o dati di connessione non corretti.");
                    return;
                }

                // Server and database only label the payload as "server/database"; the connection
                // itself comes from args[0].
                var lib = new LogPrivacyLib(args[0], args[1], args[2], args[3]);
                lib.Execute();
            }
            catch (Exception ex)
            {
                LogPrivacyLib.LogFileMessage(String.Format("Errore in Main. Errore: {0}", ex.Message));
            }
        }
    }

    public class LogPrivacyLib
    {
        private string _server;
        private string _database;
        private string _nomeProgramma;
        private string _installationUUID;

        /// <summary>
        /// One connection serves every query. ReadLogPrivacy runs hash queries while its reader is
        /// still open, which is why the connection string gets MultipleActiveResultSets.
        /// </summary>
        SqlConnection _conn = null;
        /// <summary>
        /// ID of the last row placed in the current batch. DeleteLog removes rows up to and
        /// including it, so it must reflect the batch just sent.
        /// </summary>
        long _lastLog = 0;
        /// <summary>
        /// Loaded once per Execute. Its ultimoHashCode is advanced row by row while reading and
        /// then written back by UpdateSentLog.
        /// </summary>
        GDPRSettings _GDPRSettings;
        /// <summary>
        /// Built lazily by GetApiConfiguration and reused by both senders.
        /// </summary>
        Configuration _apiConfiguration = null;


        /// <summary>
        /// Values are stored as integers in FW5Z_STATUS. CheckSendRunning relies on Executing being
        /// 0 and TimeOut being 3, and UpdateSendRecord stamps an end time only for Success,
        /// SuccessWithLogAlertError and NothingToSend.
        /// </summary>
        enum LogStatus
        {
            Executing = 0,
            Success = 1,
            SuccessWithLogAlertError = 2,
            TimeOut = 3,
            ServiceError = 4,
            NothingToSend = 5
        }

        /// <summary>
        /// Serves twice: as the batch size for ReadLogPrivacy and as the backlog size that forces a
        /// send before the daily interval has passed.
        /// </summary>
        const int MAX_ROWS = 20_000;

        /// <summary>
        /// Identification codes sent with every request, plus the chain hash; a default instance
        /// has every field null.
        /// </summary>
        struct GDPRSettings
        {
            public string xTSIDCodiceImpianto;
            public string xTSIDCodiceAzienda;
            public string xTSIDCodiceInstallazione;
            public string ultimoHashCode;
            public string uuidInstallazione;

            public GDPRSettings(string CodiceImpianto, string CodiceAzienda, string CodiceInstallazione, string UltimoHashCode, string UUIDInstallazione)
            {
                this.xTSIDCodiceImpianto = CodiceImpianto;
                this.xTSIDCodiceAzienda = CodiceAzienda;
                this.xTSIDCodiceInstallazione = CodiceInstallazione;
                this.ultimoHashCode = UltimoHashCode;
                this.uuidInstallazione = UUIDInstallazione;
            }
        }

        #region External Methods

        /// <summary>
        /// Win32 INI reader used by ReadIniValue with a StringBuilder buffer; the second
        /// declaration binds the same entry point to a char array buffer.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("kernel32", CharSet = System.Runtime.InteropServices.CharSet.Unicode)]
        static extern int GetPrivateProfileString(string section, string key, string defaultValue, System.Text.StringBuilder value, int size, string filePath);

        [System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint = "GetPrivateProfileString", CharSet = System.Runtime.InteropServices.CharSet.Unicode)]
        static extern int GetPrivateProfileString(string section, string key, string defaultValue, [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] char[] value, int size, string filePath);

        #endregion

        /// <summary>
        /// Returns false instead of throwing, both for an empty connection string and for any open
        /// error, so the constructor can log a single message.
        /// </summary>
        private bool OpenConnection()
        {
            if (_connstring == "")
                return false;
            try
            {
                _conn = new SqlConnection(_connstring);
                _conn.Open();
                return true;
            }
            catch
            {
                return false;
            }
        }
        private string _connstring = "";
        /// <summary>
        /// Production unless CheckProductionMode finds an override row; _testUrl then holds that
        /// row's value.
        /// </summary>
        private bool _isProductionMode = true;
        private string _testUrl = "";
        public LogPrivacyLib(string connString, string nomeProgramma, string server, string database)
        {
            // MARS lets GetHashCode execute while ReadLogPrivacy's reader is open on the same
            // connection. For example, "Server=x;Database=y" becomes
            // "Server=x;Database=y;MultipleActiveResultSets=True".
            _connstring = String.Format("{0};MultipleActiveResultSets=True", connString);
            _nomeProgramma = nomeProgramma;
            _server = server;
            _database = database;

            if (! OpenConnection())
            {
                LogFileMessage("Argomenti da riga di comando mancanti o dati di connessione non corretti.");
                // The exception carries no message, so Main logs only its generic text; the
                // specific message is written here.
                throw new Exception();
            }

            // Must run after the connection opens and before GetApiConfiguration first builds the
            // client, because that method caches the endpoint choice.
            CheckProductionMode();
        }

        /// <summary>
        /// Runs one send cycle. Each gate returns silently. Once a send record exists, the outcomes
        /// of the send block are written to that record; failures before it reach only the log
        /// file.
        /// </summary>
        public void Execute()
        {
            long idLog = 0;
            String logError = "";

            try
            {
                // True means another run is still Executing, or the check failed, so this run
                // stays out and the same rows are not sent twice.
                if (CheckSendRunning()) return;
                if (!CheckIsLogPrivacyEnabled()) return;
                if (!CheckLogToSend()) return;

                // Returns 0 on failure, in which case nothing is read or sent.
                idLog = InsertSendRecord();

                if (idLog == 0) return;

                // Settings must be loaded before ReadLogPrivacy, since the chain check starts from
                // the stored ultimoHashCode.
                _GDPRSettings = GetGDPRSettings();

                bool sendLogAlert = false;
                IO.Swagger.Model.LogPrivacy plog = ReadLogPrivacy(out sendLogAlert);

                // NothingToSend still sets FW5Z_END, so the daily timer in CheckLogToSend restarts
                // even when there are no rows.
                if (plog.Count == 0)
                {
                    UpdateSendRecord(idLog, LogStatus.NothingToSend, null);
                    return;
                }

                try
                {
                    // An ApiException or any other exception from the call is caught below and
                    // recorded as ServiceError with an empty UUID.
                    ApiResponse<Success> result = SendLog(plog);

                    if (result.StatusCode == 200)
                    {
                        // Deletion and the hash save follow only a 200. On any other outcome the
                        // rows stay, and the next run resends them from the same starting hash.
                        // DeleteLog rethrows, so a failed delete skips UpdateSentLog and ends in
                        // the generic catch below with a ServiceError record.
                        DeleteLog();
                        UpdateSentLog();
                        if (sendLogAlert)
                        {
                            // The alert references the UUID the service returned for the batch.
                            // Result is then replaced by the alert response, so the record below
                            // takes its UUID from whichever call ran last.
                            result = SendLogAlert(result.Data.Uuid);
                            if (result.StatusCode != 200)
                            {
                                logError = String.Format("Invio log alert non effettuato. Errore {0} - {1}", result.StatusCode, result);
                            }
                        }
                        // Example: a 200 send with a failed alert gives status 2, the alert error
                        // text and a set FW5Z_END.
                        UpdateSendRecord(idLog, string.IsNullOrEmpty(logError) ? LogStatus.Success : LogStatus.SuccessWithLogAlertError, result.Data.Uuid, sendLogAlert, logError);
                    }
                    else
                    {
                        // ServiceError leaves FW5Z_END unset, so CheckLogToSend still measures a
                        // day from the last completed send and the next run tries again.
                        UpdateSendRecord(idLog, LogStatus.ServiceError, result.Data.Uuid, sendLogAlert, String.Format("Invio log non effettuato. Errore {0} - {1}", result.StatusCode, result));
                    }
                }
                catch (ApiException ex)
                {
                    UpdateSendRecord(idLog, LogStatus.ServiceError, "", sendLogAlert, String.Format("Invio log non effettuato. Errore: {0} {1}", ex.Message, ex.ErrorCode));
                }
                catch (Exception ex)
                {
                    UpdateSendRecord(idLog, LogStatus.ServiceError, "", sendLogAlert, String.Format("Errore in DeleteLog: {0}", ex.Message));
                }
            }
            catch (Exception ex)
            {
                // Reached for errors outside the send block, such as those from ReadLogPrivacy; if
                // a record was already inserted, its status is not changed here.
                LogFileMessage(String.Format("Errore in Main. Errore: {0}", ex.Message));
            }
        }


        /// <summary>
        /// Returns true when a send is due: no completed send exists, the latest completed send
        /// ended more than a day ago, or the pending rows reach MAX_ROWS. Errors return false, so
        /// nothing is sent on that run.
        /// </summary>
        private bool CheckLogToSend()
        {
            try
            {
                //controllo secondo timestamp ultimo invio
                using (var command = new SqlCommand(" SELECT TOP 1 * FROM FW5Z_LPSENT WHERE FW5Z_END IS NOT NULL ORDER BY FW5Z_END DESC ", _conn))
                using (SqlDataReader reader = command.ExecuteReader())
                {
                    if (reader == null) return true;
                    // No completed send yet counts as due.
                    if (!reader.HasRows) return true;
                    if (reader.Read())
                    {
                        DateTime lastSend = reader.GetDateTime(reader.GetOrdinal("FW5Z_END"));
                        // Example: the last end was at 09:00 yesterday and it is now 09:30, so
                        // 24.5 hours have passed and a send is due. At 08:30 it would not be,
                        // unless the backlog check below passes.
                        if (DateTime.Now > lastSend.AddDays(1))
                            return true;
                    }
                }

                using (var command = new SqlCommand(" SELECT COUNT(*) NUMRIGHE FROM FW5V_GDPRLOGPRIVACY", _conn))
                using (SqlDataReader reader = command.ExecuteReader())
                {
                    if (reader == null) return false;
                    while (reader.Read())
                    {
                        // With 20,000 or more pending rows the send runs early, and ReadLogPrivacy
                        // still takes only the oldest 20,000.
                        if (reader.GetInt32(reader.GetOrdinal("NUMRIGHE")) >= MAX_ROWS)
                        {
                            reader.Close();
                            return true;
                        }
                    }
                }

                return false;
            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in CheckLogToSend. Errore: {0}", ex.Message));
                return false;
            }
        }


        /// <summary>
        /// Returns true when a run must not start. Runs still Executing 60 minutes after their
        /// start are first marked TimeOut, so a stuck run blocks others for about an hour at most.
        /// An error here also returns true, holding back rather than allowing a parallel send.
        /// </summary>
        private bool CheckSendRunning()
        {
            try
            {
                // Example: a run that started at 10:00 and is still Executing at 11:01 becomes
                // TimeOut, while one that started at 10:30 keeps blocking.
                using (var command =
                    new SqlCommand("UPDATE FW5Z_LPSENT SET FW5Z_STATUS = @StatusTimeout " +
                                                        "WHERE FW5Z_STATUS = @StatusExecuting AND DATEADD(minute,60, FW5Z_START) < GETDATE()", _conn))
                {
                    command.Parameters.AddWithValue("@StatusTimeout", (int)LogStatus.TimeOut);
                    command.Parameters.AddWithValue("@StatusExecuting", (int)LogStatus.Executing);
                    command.ExecuteNonQuery();
                }

                using (var command =
                    new SqlCommand(" SELECT TOP 1 * FROM FW5Z_LPSENT WHERE FW5Z_STATUS = @Status ORDER BY FW5Z_ID DESC", _conn))
                {
                    command.Parameters.AddWithValue("@Status", (int)LogStatus.Executing);
                    using (SqlDataReader reader = command.ExecuteReader())
                    {
                        if (reader == null) return false;
                        return reader.Read();
                    }
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in lettura tabella FW5Z. Errore: {0}", ex.Message));
                return true;
            }
        }

        /// <summary>
        /// Writes the status, message, alert flag and UUID onto the send record with ID pIDLog. A
        /// null uuid or message is stored as database NULL. Returns 0 on success and -1 after
        /// logging an error.
        /// </summary>
        private int UpdateSendRecord(long pIDLog, LogStatus status, string uuid, bool withLogAlert = false, string logMessage = null)
        {
            try
            {
                // The end time is written only for finished outcomes. ServiceError leaves FW5Z_END
                // empty, so such a record never counts as the last completed send.
                using (var command = new SqlCommand(
                    " UPDATE FW5Z_LPSENT SET " + (
                        status == LogStatus.SuccessWithLogAlertError || status == LogStatus.Success || status == LogStatus.NothingToSend ?
                             "FW5Z_END = GETDATE()," :
                             "") +
                    " FW5Z_STATUS = @Status," +
                    " FW5Z_LOG = @LogMessage," +
                    " FW5Z_LOG_ALERT = @WithLogAlert," +
                    " FW5Z_UUID = @Uuid" +
                    " WHERE FW5Z_ID = @IdLog", _conn))
                {
                    command.Parameters.AddWithValue("@Status", (int)status);
                    command.Parameters.AddWithValue("@Uuid", uuid ?? (object)DBNull.Value);
                    command.Parameters.AddWithValue("@IdLog", pIDLog);
                    command.Parameters.AddWithValue("@LogMessage", logMessage ?? (object)DBNull.Value);
                    command.Parameters.AddWithValue("@WithLogAlert", withLogAlert ? 1 : 0);

                    command.ExecuteNonQuery();
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in aggiornamento record di invio LogPrivacy: {0}", ex.Message));
                return -1;
            }

            return 0;
        }

        /// <summary>
        /// Creates the send record with only its start time and returns its identity, or 0 after
        /// logging any error; Execute treats 0 as a stop.
        /// </summary>
        private int InsertSendRecord()
        {
            try
            {
                // scope_identity returns a decimal; casting it to int in SQL lets the result unbox
                // with (int) here.
                using (var command = new SqlCommand(" INSERT INTO FW5Z_LPSENT (FW5Z_START) VALUES (GETDATE()); " +
                                                    " SELECT CAST(scope_identity() AS int)  ", _conn))
                {
                    return (int)command.ExecuteScalar();
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in InsertSendRecord: {0}", ex.Message));
                return 0;
            }
        }

        /// <summary>
        /// Removes the pending rows the batch covered. Errors are logged and rethrown so that
        /// Execute records a ServiceError instead of marking the batch as sent.
        /// </summary>
        private void DeleteLog()
        {
            try
            {
                // Example: a batch read IDs 101 to 350, so _lastLog is 350 and those rows go,
                // while rows added later with higher IDs stay for the next run.
                using (var command = new SqlCommand(" DELETE FROM FW5V_GDPRLOGPRIVACY WHERE FW5V_ID <= @LastLogId", _conn))
                {
                    command.Parameters.AddWithValue("@LastLogId", _lastLog);
                    command.ExecuteNonQuery();
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in DeleteLog: {0}", ex.Message));
                throw;
            }
        }

        /// <summary>
        /// Saves the stored hash of the last sent row as the chain start for the next run; errors
        /// are only logged.
        /// </summary>
        private void UpdateSentLog()
        {
            try
            {
                using (var command = new SqlCommand(" UPDATE FW5X_GDPRSETTINGS SET FW5X_CODICELOG = @UltimoHashCode", _conn))
                {
                    command.Parameters.AddWithValue("@UltimoHashCode", _GDPRSettings.ultimoHashCode);
                    command.ExecuteNonQuery();
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in UpdateSentLog: {0}", ex.Message));
            }
        }

        /// <summary>
        /// Reads the oldest pending rows, up to MAX_ROWS, maps each to a service Data item and
        /// checks its hash against the chain. sendLogAlert comes back true if any row fails the
        /// check. The method also sets _lastLog and advances _GDPRSettings.ultimoHashCode, which
        /// later steps depend on.
        /// </summary>
        private IO.Swagger.Model.LogPrivacy ReadLogPrivacy(out bool sendLogAlert)
        {
            int rows = 0;

            IO.Swagger.Model.LogPrivacy plog = new IO.Swagger.Model.LogPrivacy();
            
            _lastLog = 0;

            sendLogAlert = false;

            using (var command = new SqlCommand(String.Format(" SELECT TOP {0} * FROM FW5V_GDPRLOGPRIVACY ORDER BY FW5V_ID ", MAX_ROWS), _conn))
            using (SqlDataReader reader = command.ExecuteReader())
            {
                if (reader == null) return null;
                while (reader.Read())
                {
                    Data pdata = new Data();

                    // RowID is the position within this batch, starting at 0, not the table ID.
                    pdata.RowID = rows;
                    pdata.SolradexID = reader["FW5V_TSID"].ToString();
                    pdata.LocalUser = GetDBString(reader, "FW5V_LOCALUSER");
                    pdata._Client = GetDBString(reader, "FW5V_CLIENT");

                    DateTime ts = reader.GetDateTime(reader.GetOrdinal("FW5V_TIMESTAMP"));
                    // The reader returns a DateTime of unspecified kind, which ToUniversalTime
                    // treats as local time before converting.
                    pdata.TimeStamp = ts.ToUniversalTime();

                    // Codes other than F and B leave Mode unset; the same holds for unmatched
                    // action and operation codes below.
                    switch (reader["FW5V_INDMODE"].ToString())
                    {
                        case "F":
                            pdata.Mode = Data.ModeEnum.Frontoffice;
                            break;
                        case "B":
                            pdata.Mode = Data.ModeEnum.Backoffice;
                            break;
                    }

                    pdata.Application = GetDBString(reader, "FW5V_APPLICATION");
                    pdata.Function = GetDBString(reader, "FW5V_FUNCTION");

                    switch (reader["FW5V_INDACTION"].ToString())
                    {
                        case "Exec":
                            pdata.Action = Data.ActionEnum.Exec;
                            break;
                        case "Login":
                            pdata.Action = Data.ActionEnum.Login;
                            break;
                        case "LoginFailed":
                            pdata.Action = Data.ActionEnum.LoginFailed;
                            break;
                        case "Logout":
                            pdata.Action = Data.ActionEnum.Logout;
                            break;
                        case "Message":
                            pdata.Action = Data.ActionEnum.Message;
                            break;
                        case "ChangeMode":
                            pdata.Action = Data.ActionEnum.ChangeMode;
                            break;
                    }

                    // The as-cast turns a NULL operation into an empty string, so such rows keep
                    // Operation unset.
                    switch ((reader["FW5V_OPERATION"] as string ?? ""))
                    {
                        case "C":
                            pdata.Operation = Data.OperationEnum.Create;
                            break;
                        case "R":
                            pdata.Operation = Data.OperationEnum.Read;
                            break;
                        case "U":
                            pdata.Operation = Data.OperationEnum.Update;
                            break;
                        case "D":
                            pdata.Operation = Data.OperationEnum.Delete;
                            break;
                    }

                    pdata.Message = (reader["FW5V_MESSAGE"] as string ?? "");

                    String hash = (string)reader["FW5V_HASH"] ?? "";
                    // The hash is recomputed in the database from the mapped values and the
                    // previous row's stored hash.
                    String hashcomputed = GetHashCode(pdata, _GDPRSettings.ultimoHashCode);
                    if (hash != hashcomputed)
                    {
                        // The warning is appended after the comparison, so the marked text is what
                        // gets sent.
                        pdata.Message = pdata.Message + "\nATTENZIONE: risulta una riga di log eliminata o manomessa";
                        sendLogAlert = true;
                    }

                    plog.Add(pdata);
                    rows++;

                    _lastLog = reader.GetInt64(reader.GetOrdinal("FW5V_ID"));

                    // The chain advances with the stored hash, not the computed one. Example: with
                    // rows A, B and C where B was deleted, C is checked against A's hash and
                    // flagged. The row after C is checked against C's stored hash and passes.
                    _GDPRSettings.ultimoHashCode = hash;

                }
            }

            return plog;
        }

        /// <summary>
        /// Asks the database function FNFW_GDPR_LOG_HASH for the hash of one row chained to
        /// prevhash. Mode, Action and Operation are passed by their enum names via ToString, not by
        /// the table's letter codes. The call runs on the shared connection while ReadLogPrivacy's
        /// reader is open.
        /// </summary>
        private string GetHashCode(Data pdata, string prevhash)
        {
            using (var command = new SqlCommand("SELECT dbo.FNFW_GDPR_LOG_HASH(@FW5V_TSID, @FW5V_LOCALUSER, @FW5V_CLIENT, @FW5V_INDMODE, @FW5V_APPLICATION, @FW5V_FUNCTION, @FW5V_INDACTION, @FW5V_OPERATION, @FW5V_MESSAGE, @PREVHASH ) AS CURRENTHASH ", _conn))
            {
                command.CommandType = System.Data.CommandType.Text;
                command.Parameters.Add(new SqlParameter("@FW5V_TSID", pdata.SolradexID));
                command.Parameters.Add(new SqlParameter("@FW5V_LOCALUSER", pdata.LocalUser));
                command.Parameters.Add(new SqlParameter("@FW5V_CLIENT", pdata._Client));
                command.Parameters.Add(new SqlParameter("@FW5V_INDMODE", pdata.Mode.ToString()));
                command.Parameters.Add(new SqlParameter("@FW5V_APPLICATION", pdata.Application));
                command.Parameters.Add(new SqlParameter("@FW5V_FUNCTION", pdata.Function));
                command.Parameters.Add(new SqlParameter("@FW5V_INDACTION", pdata.Action.ToString()));
                command.Parameters.Add(new SqlParameter("@FW5V_OPERATION", pdata.Operation.ToString()));
                command.Parameters.Add(new SqlParameter("@FW5V_MESSAGE", pdata.Message));
                command.Parameters.Add(new SqlParameter("@PREVHASH", prevhash));
                return command.ExecuteScalar().ToString();
            }
        }

        /// <summary>
        /// True only when the function returns true. No row, or any error, yields false, and
        /// Execute stops.
        /// </summary>
        private bool CheckIsLogPrivacyEnabled()
        {
            try
            {
                using (var command = new SqlCommand("(select dbo.FNFW_ISLOGPRIVACYENABLED())  ", _conn))
                using (SqlDataReader reader = command.ExecuteReader())
                {
                    if (reader != null && reader.Read())
                    {
                        if ((bool)reader[0])
                            return true;
                    }
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in GetGDPRSettings: {0}", ex.Message));
            }

            return false;
        }

        /// <summary>
        /// Reads the installation identifier through the stored procedure's output parameter. The
        /// size of 32 caps the returned text at 32 characters. Returns "" after logging an error.
        /// </summary>
        private string GetInstallationUUID()
        {
            try
            {
                using (var command = new SqlCommand("SPFW_GETSERVERDATABASEUUID", _conn))
                {
                    command.CommandType = CommandType.StoredProcedure;

                    SqlParameter outParam = new SqlParameter();
                    outParam.ParameterName = "@Text";
                    outParam.DbType = DbType.String;
                    outParam.Size = 32;
                    outParam.Direction = ParameterDirection.Output;

                    command.Parameters.Add(outParam);

                    command.ExecuteNonQuery();

                    return (string)command.Parameters["@Text"].Value;
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in GetInstallationUUID: {0}", ex.Message));
            }

            return "";
        }

        /// <summary>
        /// Posts a fixed warning linked to the batch UUID through the service's report call, with
        /// the same identification fields as SendLog. The customer name and PIVA start as empty
        /// strings and stay so if no customer row is found.
        /// </summary>
        private ApiResponse<Success> SendLogAlert(string uuid)
        {
            LogAlert plogalert = new LogAlert();

            plogalert.UUID = uuid;
            plogalert.Message = "Risultano righe di log eliminate o manomesse";

            SubmitApi api = new SubmitApi(GetApiConfiguration());

            string hostName = new PCInfo().GetComputerName();
            string NomeCliente = "", PIVA = "";
            string contextCode = null;
            string TSUser = null;
            // Example: server "SRV01" and database "ERP" give "SRV01/ERP".
            string resourceName = String.Format("{0}/{1}", this._server, this._database);

            GeInfoCliente(ref NomeCliente, ref PIVA);

            return api.ReportWithHttpInfo(
                "application/xml",
                "BELNERIX",
                plogalert,
                PIVA,
                contextCode,
                TSUser,
                _GDPRSettings.xTSIDCodiceInstallazione,
                _GDPRSettings.xTSIDCodiceImpianto,
                _GDPRSettings.xTSIDCodiceAzienda,
                NomeCliente,
                resourceName,
                _GDPRSettings.uuidInstallazione,
                hostName,
                DateTime.Now
            );
        }

        /// <summary>
        /// Posts the whole batch with the add-log call. The customer name and PIVA start as null
        /// here and stay null if GeInfoCliente finds no row. Exceptions from the client propagate
        /// to Execute.
        /// </summary>
        private ApiResponse<Success> SendLog(IO.Swagger.Model.LogPrivacy plog)
        {

            SubmitApi api = new SubmitApi(GetApiConfiguration());            

            ApiResponse<Success> res;

            string hostName = new PCInfo().GetComputerName();
            string NomeCliente = null, PIVA = null;
            string contextCode = null;
            string TSUser = null;
            string resourceName = String.Format("{0}/{1}", this._server, this._database); 

            GeInfoCliente(ref NomeCliente, ref PIVA);

            res = api.AddLogWithHttpInfo(
                "application/xml", 
                "BELNERIX", 
                plog, 
                null, 
                PIVA,
                contextCode,
                TSUser,
                _GDPRSettings.xTSIDCodiceInstallazione,
                _GDPRSettings.xTSIDCodiceImpianto,
                _GDPRSettings.xTSIDCodiceAzienda,
                NomeCliente,
                resourceName,
                _GDPRSettings.uuidInstallazione,
                hostName,
                DateTime.Now
            );


            return res;
        }

        /// <summary>
        /// Fills both references from the first row of FW62_CLIENTI and returns 0. With no row, or
        /// on an error, they keep their incoming values and the method returns -1.
        /// </summary>
        private int GeInfoCliente(ref string NomeCliente, ref string PIVA)
        {
            try
            {
                using (var command = new SqlCommand(" SELECT FW62_RAGSOC, FW62_PIVACODFISC FROM FW62_CLIENTI ", _conn))
                using (SqlDataReader reader = command.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        NomeCliente  = GetDBString(reader, "FW62_RAGSOC");
                        PIVA  = GetDBString(reader, "FW62_PIVACODFISC");
                        return 0;
                    }
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in GeInfoCliente: {0}", ex.Message));
            }

            return -1;
        }

        /// <summary>
        /// Loads the identification codes and the stored chain hash from the first settings row,
        /// plus the installation UUID. A NULL code column gives null, while a NULL hash gives "",
        /// so the chain then starts from empty text. With no row, or on an error, every field is
        /// null.
        /// </summary>
        private GDPRSettings GetGDPRSettings()
        {
            try
            {
                String uuid = GetInstallationUUID();
                using (var command = new SqlCommand(" SELECT TOP 1 FW5X_TSIDCODICEIMPIANTO, FW5X_TSIDCODICEAZIENDA, FW5X_TSIDCODINSTALLAZIONE, FW5X_CODICELOG FROM FW5X_GDPRSETTINGS ", _conn))
                using (SqlDataReader reader = command.ExecuteReader())
                {
                    if (reader != null && reader.Read())
                    {
                        return new GDPRSettings(
                            GetDBString(reader, "FW5X_TSIDCODICEIMPIANTO", null),
                            GetDBString(reader, "FW5X_TSIDCODICEAZIENDA", null),
                            GetDBString(reader, "FW5X_TSIDCODINSTALLAZIONE", null),
                            GetDBString(reader, "FW5X_CODICELOG",""),
                            uuid
                        );
                    }
                }

            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in GetGDPRSettings: {0}", ex.Message));
            }

            return new GDPRSettings();
        }

        /// <summary>
        /// Builds the API configuration once and caches it. A failed build leaves it null, so the
        /// next call tries again. The base path depends on the production flag set by
        /// CheckProductionMode.
        /// </summary>
        private Configuration GetApiConfiguration()
        {
            if (_apiConfiguration == null)
            {
                try
                {
                    if (this._isProductionMode)
                    {
                        _apiConfiguration = new Configuration(
                           new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                           new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                           new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                           "https://log-storage.example/api/v1");
                    }
                    else
                    {
                        _apiConfiguration = new Configuration(
                            new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                            new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                            new System.Collections.Concurrent.ConcurrentDictionary<string, string>(),
                            this._testUrl);
                    }

                    // Configure Proxy
                    try
                    {
                        // This relative path resolves against the process's current directory, not
                        // the executable's folder.
                        if (File.Exists("ProxyConfig.xml"))
                        {
                            String proxyText = File.ReadAllText("ProxyConfig.xml");
                            XmlDocument xmldoc = new XmlDocument();
                            // With no resolver, loading does not fetch external DTDs or entities.
                            xmldoc.XmlResolver = null;
                            xmldoc.LoadXml(proxyText);

                            string type = xmldoc.SelectSingleNode("proxyconfig/type").InnerText;
                            // Only these three types set a proxy; any other type leaves the client
                            // without one. A missing element makes SelectSingleNode return null,
                            // and the resulting exception is logged by the inner catch.
                            if ((type == "CURLPROXY_HTTP") || (type == "CURLPROXY_HTTP_1_0") || (type == "CURLPROXY_HTTPS"))
                            {
                                string url = xmldoc.SelectSingleNode("proxyconfig/url").InnerText;
                                if (!string.IsNullOrEmpty(url))
                                {
                                    url = url.Replace("http://", "").Replace("https://", "");
                                }
                                string port = xmldoc.SelectSingleNode("proxyconfig/port").InnerText;
                                string user = xmldoc.SelectSingleNode("proxyconfig/user").InnerText;
                                string pwd = xmldoc.SelectSingleNode("proxyconfig/pwd").InnerText;

                                // An empty port defaults to 80; a non-numeric port throws and is
                                // logged by the inner catch, leaving no proxy set.
                                System.Net.WebProxy proxyObject = new System.Net.WebProxy(url, string.IsNullOrEmpty(port) ? 80 : int.Parse(port));

                                // Credentials are attached only when both user and password are
                                // present. The password is decoded through PasswordStorage before
                                // use.
                                if (!string.IsNullOrEmpty(user) && !string.IsNullOrEmpty(pwd))
                                {
                                    PasswordStorage ps = new PasswordStorage();
                                    proxyObject.Credentials = new System.Net.NetworkCredential(user, ps.XORDecrypt(pwd));
                                }

                                _apiConfiguration.ApiClient.RestClient.Proxy = proxyObject;

                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        LogFileMessage(String.Format("Errore in GetApiConfiguration - Proxy: {0}", ex.Message));
                    }
                }
                catch (Exception ex)
                {
                    LogFileMessage(String.Format("Errore in GetApiConfiguration: {0}", ex.Message));
                }
            }

            return _apiConfiguration;
        }
        /// <summary>
        /// Returns the trimmed value of a key from an INI file. It returns "" when the file is
        /// missing, the key is absent or the call fails, and a value longer than the 500-character
        /// buffer is cut to fit.
        /// </summary>
        private string ReadIniValue(string iniFileName, string sectionName, string keyName)
        {
            try
            {
                if (File.Exists(iniFileName))
                {
                    System.Text.StringBuilder temp = new System.Text.StringBuilder(500);
                    GetPrivateProfileString(sectionName, keyName, "", temp, temp.Capacity, iniFileName);
                    return temp.ToString().Trim();
                }
            }
            catch (Exception) { }

            return "";
        }

        /// <summary>
        /// Any row with that setting code switches to test mode with that value as the base URL,
        /// even an empty one; with no row the program stays in production.
        /// </summary>
        private void CheckProductionMode()
        {
            try
            {
                using (var command = new SqlCommand(" SELECT FW95_VALORE FROM FW95_SETTINGS WHERE FW95_CODICE = 'AGYOLOG_URL' ", _conn))
                using (SqlDataReader reader = command.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        this._testUrl = GetDBString(reader, "FW95_VALORE");
                        this._isProductionMode = false;
                    }
                }
            }
            catch (Exception ex)
            {
                LogFileMessage(String.Format("Errore in GeInfoCliente: {0}", ex.Message));
            }
        }

        /// <summary>
        /// Appends a timestamped error line to a per-day file in a Temp folder two levels above the
        /// base directory, named with the date as yyyyMMdd. Write failures are swallowed, so
        /// logging never throws.
        /// </summary>
        public static void LogFileMessage(String message)
        {
            try
            {
                File.AppendAllLines(AppDomain.CurrentDomain.BaseDirectory + @"..\..\Temp\LogPrivacy_" + DateTime.Now.ToString("yyyyMMdd") + ".log", new string[] { DateTime.Now.ToString("HH:mm:ss") + " - [ERRORE] " + message });
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Returns the column text trimmed, or DBNullValue when the column is NULL; the cast
        /// expects a string-typed column.
        /// </summary>
        private string GetDBString(SqlDataReader reader, String value, String DBNullValue = "")
        {
            if (!(reader[value] is DBNull))
                return ((String)reader[value]).Trim();
            else
                return DBNullValue;
        }
    }
}
