/*
 * Records a run of a procedure in SQL Server through stored procedures, shows the same messages in
 * WPF message boxes, or does both, as the mode chosen at LogStart decides. Initialize stores the
 * connection string and the company, user and procedure context. LogStart inserts a header row and
 * keeps its ID, LogWrite sends each message under that ID and counts it by type, and LogEnd writes
 * the final status, derived from the error count unless one is given. Each database write opens
 * the shared connection, runs one command and closes it again in a finally block. The public
 * methods catch and discard every exception, so logging failures never reach the caller.
 */
using System;
using System.Data.SqlClient;
using System.Windows;

namespace AlterCollation
{
    /// <summary>
    /// Owns one CLSFW_DATABASE instance for its whole life; Terminate disposes it and sets it to
    /// null.
    /// </summary>
    public class CLSFW_LOG
    {
        #region " Definizioni e Variabili "

        public enum LogMessageType
        {
            TYPE_START = 0,
            TYPE_END = 1,
            TYPE_INFORMATION = 2,
            TYPE_WARNING = 3,
            TYPE_ERROR = 4
        }

        public enum LogStatus
        {
            LOG_STARTED = 0,
            LOG_COMPLETED = 1,
            LOG_ERROR = 2
        }

        public enum LogModeType
        {
            DATABASE = 0,
            MSGBOX = 1,
            ALL = 2
        }

        public enum EnumStatusType
        {
            OK = 0,
            ERRORE_SCONOSCIUTO = 1,
            WEBSGD_NON_CONNESSO = 2,
            PATH_NON_VALIDO = 3,
            PATH_NON_TROVATO = 4,
            CLIENT_NON_RISPONDE = 5,
            ERRORE_AVVIO_APPLICAZIONE = 6,
            IMPOSSIBILE_COPIARE_FILE = 7,
            IMPOSSIBILE_AVVIARE_EXCEL = 8,
            QLIKVIEW_IMPOSSIBILE_AGGIUNGERE_FILE = 9,
            IMPOSSIBILE_AVVIARE_WORD = 10,
            CLIENT_NON_CONNESSO = 11,
            TIMEOUT_RISPOSTA = 12,
            TIMEOUT_CONNESSIONE = 13,
            TIMEOUT_DISCONNESSIONE = 14,
            ERRORE_DISCONNESSIONE = 15,
            FILE_GIA_APERTO = 16,
            FILE_NON_TROVATO = 17,
            FILE_ERRORE_TRASFERIMENTO = 18,
            FILE_NON_ELIMINABILE = 19,
            FILE_NON_LEGGIBILE = 20,
            IMPOSSIBILE_TRASFERIRE_FILE_DAL_CLIENT = 21,
            ERRORE_PARSING_STRINGA = 22,
            IMPOSSIBILE_CREARE_CARTELLA = 23,
            IMPOSSIBILE_CANCELLARE_CARTELLA = 24,
            FUNZIONE_NON_SUPPORTATA_IN_MODALITA_CLIENT = 25,
            WEBMODE_NON_ATTIVO = 26,
            ERRORE_NELLA_RICEZIONE_DATI = 27,
            NESSUNA_CONNESSIONE_AL_DB = 28,
            IMPOSSIBILE_SCRIVERE_LOG_DI_TESTATA = 29,
            DATABASE_DRIVER_NON_SUPPORTATO = 30,
            STAMPANTE_PAPERSIZE_NON_SUPPORTATA = 31,
            STAMPANTE_PROPRIETA_NON_SUPPORTATA = 32,
            STAMPANTE_INIZIALIZZAZIONE_IMPOSSIBILE = 33,
            STAMPANTE_PREDEFINITA_NON_TROVATA = 34,
            STAMPANTE_NON_TROVATA = 35,
            STAMPANTE_ELENCO_ALIMENTAZIONI_NON_TROVATO = 36,
            STAMPANTE_IMPOSSIBILE_STAMPARE_PDF = 37,
            STAMPANTI_IMPOSSIBILE_OTTENERE_ELENCO = 38,
            FILE_TESTO_IMPOSSIBILE_APRIRE_IN_LETTURA = 39,
            FILE_TESTO_IMPOSSIBILE_APRIRE_IN_SCRITTURA = 40,
            FILE_TESTO_RAGGIUNTA_LA_FINE = 41,
            FILE_SOLA_LETTURA = 42,
            FILE_TESTO_IMPOSSIBILE_SCRIVERE = 43,
            VBRSOCKET_IMPOSSIBILE_OTTENERE_NOMEDESKTOP = 44,
            VBRSOCKET_IMPOSSIBILE_OTTENERE_INDIRIZZO_PORTA = 45,
            VBRSOCKET_IMPOSSIBILE_OTTENERE_CONNESSIONE_SOCKET = 46,
            VBRSOCKET_ERRORE_DISCONNESSIONE = 47,
            VBRSOCKET_IMPOSSIBILE_INVIARE_DATI = 48,
            VBRSOCKET_ERRORE_RICEZIONE_DATI = 49,
            FILE_ZIP_IMPOSSIBILE_IMPOSTARE_DIRECTORY_LAVORO = 50,
            FILE_ZIP_INDICE_NON_TROVATO = 51,
            FILE_ERRORE_CHIUSURA = 52,
            FILE_ZIP_IMPOSSIBILE_AGGIUNGERE_FILE = 53,
            FILE_ZIP_IMPOSSIBILE_ESTRARRE_FILE = 54,
            ACCESSO_NEGATO = 55,
            SIGN_ERRORE_LETTURA_RISPOSTA_WEBSGD = 56,
            SIGN_RISPOSTA_ERRORE_STATUS_1 = 57
        }

        /// <summary>
        /// Opened and closed around each single write, never kept open between calls.
        /// </summary>
        private CLSFW_DATABASE pDatabase;

        // Conta i singoli messaggi
        private int pInformationCount;
        /// <summary>
        /// These counters rise only after a message has been written without an exception, because
        /// a failure in WriteMessageLog skips the switch in LogWrite.
        /// </summary>
        private int pWarningcount;
        private int pErrorCount;
        /// <summary>
        /// Counts every message type, including TYPE_START and TYPE_END, which have no counter of
        /// their own.
        /// </summary>
        private int pTotalMessage;

        private LogModeType pLogType;
        /// <summary>
        /// Zero until WriteStartLog succeeds; every message and the closing update are sent with
        /// this ID.
        /// </summary>
        private int pLogID;
        private string pMessageBoxTitle;
        private int pCodAzienda;
        private int pIDUtente;
        private int pIDVoceTs;
        private string pProcedura;
        private bool pPresidiato;

        /// <summary>
        /// Overwritten by LogEnd, which then writes it to the header row, so a value set through
        /// StatusLog before LogEnd does not reach the database.
        /// </summary>
        private CLSFW_LOG.LogStatus pStatusLog;

        protected bool disposed;
        #endregion

        #region " Proprieta Pubbliche "

        private bool IsConnected
        {
            get { return pDatabase.IsConnected; }
        }

        public CLSFW_LOG.LogModeType LogType
        {
            get { return pLogType; }
        }

        public int LogID
        {
            get { return pLogID; }
        }

        public string MessageBoxTitle
        {
            get { return pMessageBoxTitle; }
            set { pMessageBoxTitle = value; }
        }

        public int TotalMessage
        {
            get { return pTotalMessage; }
        }

        public int InformationCount
        {
            get { return pInformationCount; }
        }

        public int WarningCount
        {
            get { return pWarningcount; }
        }

        public int ErrorCount
        {
            get { return pErrorCount; }
        }

        public CLSFW_LOG.LogStatus StatusLog
        {
            get { return pStatusLog; }
            set { pStatusLog = value; }
        }

        #endregion

        #region " Inizializzazione e terminazione "

        public CLSFW_LOG()
        {
            pDatabase = new CLSFW_DATABASE();

            pInformationCount = 0;
            pWarningcount = 0;
            pErrorCount = 0;
            pTotalMessage = 0;

            // Database-only is the default, so LogWrite before LogStart still writes to the
            // database, using LogID 0.
            pLogType =  CLSFW_LOG.LogModeType.DATABASE;
        }

        protected internal void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Closes the connection first if it is open, then disposes the wrapper, which also
        /// disposes any pending transaction.
        /// </summary>
        protected virtual void Dispose(bool disp)
        {
            if (!disposed && disp)
            {
            if (pDatabase != null)
            {
                if (pDatabase.IsConnected)
                    pDatabase.Close();

                pDatabase.Dispose();
            }
            pDatabase = null;
        }
        // Marked disposed even when disp is false, so a later Dispose(true) does nothing.
        disposed = true;
    }

        /// <summary>
        /// Imposta la Stringa di connessione vuota per utilizzare automaticamente quella predefinita.
        /// </summary>
        private void SetConnectionString(string NETConnectionString)
        {
            // An empty string makes CLSFW_DATABASE.Open build a SQL Server connection string from
            // its server, user and database fields.
            pDatabase.SetConnectionString(NETConnectionString);
        }

        private void OpenConnection()
        {
            try
            {
                pDatabase.Open();
            }
            catch
            {
                // The rethrow keeps the original exception, whether Open failed because the
                // connection was already open or because the server refused it.
                throw;
            }
        }

        private void CloseConnection()
        {
            try
            {
                pDatabase.Close();
            }
            catch (Exception)
            {
                throw;
            }
        }

        private void SetLogData(int Company, int User, int ApplicationID = 0, string Procedure = "", bool Presidiato = true)
        {
            pCodAzienda = Company;
            pIDUtente = User;
            pIDVoceTs = ApplicationID;
            pProcedura = Procedure;
            pPresidiato = Presidiato;
        }

        #endregion

        #region " Funzioni pubbliche "

        /// <summary>
        /// Must run before LogStart, since the header row is written with the company, user and
        /// procedure values stored here.
        /// </summary>
        public void Initialize(int CodAzienda, int IDUtente, int IDVoceTs = 0, string Procedura = "", bool Presidiato = true, string NETConnectionString = "")
        {
            try
            {
                SetConnectionString(NETConnectionString);
                SetLogData(CodAzienda, IDUtente, IDVoceTs, Procedura, Presidiato);
            }
            catch (Exception) { /* Blocca eventi di eccezione in Initialize() */ }
        }

        public void Terminate()
        {
            // After this the wrapper is null and every later logging call fails inside its own
            // catch block.
            Dispose(true);
        }

        /// <summary>
        /// Inizializza la scrittura del log all'interno del database
        /// </summary>
        public int LogStart(CLSFW_LOG.LogModeType LogType = CLSFW_LOG.LogModeType.DATABASE)
        {
            pLogType = LogType;

            // In MSGBOX mode no header is written and pLogID keeps its previous value.
            if (pLogType !=  CLSFW_LOG.LogModeType.MSGBOX)
            {
                try 
                {
                    WriteStartLog();
                }
                catch (Exception) 
                { 
                    /* Blocca eventi di eccezione in LogStart() */ 
                }
            }

            // Callers get 0 from a fresh instance when the header could not be written; a value
            // below 1 from the procedure is also kept here, because pLogID is assigned before the
            // check that throws.
            return pLogID;
        }

        /// <summary>
        /// Termina la scrittura del log all'interno del database
        /// </summary>
        public void LogEnd(CLSFW_LOG.LogStatus LogStatus = CLSFW_LOG.LogStatus.LOG_STARTED)
        {
            try
            {
                // LOG_STARTED acts as "work it out": with 2 logged errors the status becomes
                // LOG_ERROR, with 0 it becomes LOG_COMPLETED. Any other value passed in is written
                // unchanged.
                if (LogStatus == CLSFW_LOG.LogStatus.LOG_STARTED)
                    // Se non sono stati segnalati errori, log concluso con successo
                    pStatusLog = pErrorCount > 0 ? CLSFW_LOG.LogStatus.LOG_ERROR : CLSFW_LOG.LogStatus.LOG_COMPLETED;
                else
                    pStatusLog = LogStatus;

                if (pLogType != CLSFW_LOG.LogModeType.MSGBOX)
                    WriteStopLog();

            }
            catch (Exception) 
            {
                /* Blocca eventi di eccezione in LogEnd() */ 
            }
        }


        /// <summary>
        /// Inserisce un messaggio all'interno del LOG
        /// </summary>
        public void LogWrite(CLSFW_LOG.LogMessageType MessageType, string Message, bool Importante = true, bool ExcludeMsgBox = false, string MessageBoxTitle = "")
        {
            try
            {
                // DATABASE writes only to the database, MSGBOX only shows a box, and ALL does
                // both; ExcludeMsgBox suppresses the box in the last two modes.
                if (pLogType !=  CLSFW_LOG.LogModeType.MSGBOX)
                    WriteMessageLog(MessageType, Message, Importante);

                if ((pLogType !=  CLSFW_LOG.LogModeType.DATABASE) && (!ExcludeMsgBox))
                    OpenMsgBox(MessageType, Message, MessageBoxTitle);

                // Counting comes after both outputs, so a message box blocks until the user closes
                // it before the counters change.
                switch (MessageType)
                {
                    case CLSFW_LOG.LogMessageType.TYPE_INFORMATION: pInformationCount++; break;
                    case CLSFW_LOG.LogMessageType.TYPE_WARNING: pWarningcount++; break;
                    case CLSFW_LOG.LogMessageType.TYPE_ERROR: pErrorCount++; break;
                }

                // Increments for every type that reached this point, so TotalMessage can exceed
                // the sum of the three typed counters.
                pTotalMessage++;
            }
            catch (Exception) 
            {
                /* Blocca eventi di eccezione in LogWrite() */ 
            }
        }

        #endregion

        #region " Funzioni private "

        /// <summary>
        /// Scrive nel LOG una istanza di inizio del log stesso
        /// </summary>
        private void WriteStartLog()
        {
            // OpenConnection throws if the connection is already open, so each write expects the
            // previous one to have closed it in its finally block.
            OpenConnection();
            if (!pDatabase.IsConnected)
                throw new Exception("CLSFW_LOG: Non connesso al database");

            System.Data.Common.DbCommand DBCommand = pDatabase.GetCommand();

            try
            {
            // Unlike the other writes, this runs as a stored procedure call so that its return
            // value can be read through @ret.
            DBCommand.CommandType = System.Data.CommandType.StoredProcedure;
            DBCommand.CommandText = "SPFW_LOGSTART";

            DBCommand.Parameters.Add(GetParameter("@CG18_DITTA", (object)pCodAzienda, System.Data.ParameterDirection.Input));
            DBCommand.Parameters.Add(GetParameter("@FW07_UTENTE", (object)pIDUtente, System.Data.ParameterDirection.Input));
            DBCommand.Parameters.Add(GetParameter("@FW50_IDVOCETS", (object)pIDVoceTs, System.Data.ParameterDirection.Input));
            DBCommand.Parameters.Add(GetParameter("@PROCEDURA", (object)pProcedura, System.Data.ParameterDirection.Input));
            DBCommand.Parameters.Add(GetParameter("@PRESIDIATO", (object)pPresidiato, System.Data.ParameterDirection.Input));

            // The type overload is used because a ReturnValue parameter has no input value.
            DBCommand.Parameters.Add(GetParameter("@ret", System.Data.SqlDbType.Int, System.Data.ParameterDirection.ReturnValue));

            DBCommand.ExecuteNonQuery();
            // The procedure's RETURN value is the new header ID; a result of 0 or less counts as
            // failure.
            pLogID = (int)DBCommand.Parameters["@ret"].Value;

            if (pLogID < 1)
                    throw new Exception("CLSFW_LOG: Impossibile scrivere il log di testata");
            }
            catch (Exception ex)
            {
                // Errors are rethrown with a prefix, so the header failure above ends up as
                // "CLSFW_LOG: CLSFW_LOG: Impossibile scrivere il log di testata".
                throw new Exception("CLSFW_LOG: " + ex.Message);
            }
            finally
            {
                DBCommand.Dispose();
                // The connection is closed even after a failure, so the next write can open it
                // again.
                CloseConnection();
            }
        }

        /// <summary>
        /// Scrive nel LOG la termine del Log stesso aggiornando il record di testata
        /// precedentemente inserito.
        /// </summary>
        private void WriteStopLog()
        {
            OpenConnection();
            if (!pDatabase.IsConnected)
                throw new Exception("CLSFW_LOG: Non connesso al database");

            System.Data.Common.DbCommand DBCommand = pDatabase.GetCommand();

            try
            {
            // Sent as text with named parameters; the parameter names must match the placeholders
            // in this string.
            DBCommand.CommandText = "EXECUTE SPFW_LOGEND @LogID, @LogStatus";

            DBCommand.Parameters.Add(GetParameter("@LogID", (object)pLogID, System.Data.ParameterDirection.Input));
            // The status enum is boxed, so SqlParameter infers its type from the underlying int
            // value.
            DBCommand.Parameters.Add(GetParameter("@LogStatus", (object)pStatusLog, System.Data.ParameterDirection.Input));

            DBCommand.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                throw new Exception("CLSFW_LOG: " + ex.Message);
            }
            finally
            {
                DBCommand.Dispose();
                CloseConnection();
            }
        }

        private void WriteMessageLog(CLSFW_LOG.LogMessageType MessageType, string Message, bool Importante = true)
        {
            OpenConnection();
            if (!pDatabase.IsConnected)
                throw new Exception("CLSFW_LOG: Non connesso al database");

            System.Data.Common.DbCommand DBCommand = pDatabase.GetCommand();

            // Each message is tied to the header through pLogID, whether or not LogStart
            // succeeded.
            DBCommand.CommandText = "EXECUTE SPFW_LOGWRITE @LogID, @IndTipoMessaggio, @Messaggio, @Importante";

            DBCommand.Parameters.Add(GetParameter("@LogID", (object)pLogID, System.Data.ParameterDirection.Input));
            // The message type goes to the database as its enum value, from TYPE_START = 0 to
            // TYPE_ERROR = 4.
            DBCommand.Parameters.Add(GetParameter("@IndTipoMessaggio", (object)MessageType, System.Data.ParameterDirection.Input));
            DBCommand.Parameters.Add(GetParameter("@Messaggio", (object)Message, System.Data.ParameterDirection.Input));
            DBCommand.Parameters.Add(GetParameter("@Importante", (object)Importante, System.Data.ParameterDirection.Input));

            try
            {
                DBCommand.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                throw new Exception("CLSFW_LOG: " + ex.Message);
            }
            finally
            {
                DBCommand.Dispose();
                CloseConnection();
            }
        }

        private void OpenMsgBox(CLSFW_LOG.LogMessageType MessageType, string Message, string MsgBoxTitle = "")
        {
            string MessageTitle = null;

            // Title precedence: the argument, then the MessageBoxTitle property, then the default
            // text for the message type.
            if (!string.IsNullOrEmpty(MsgBoxTitle))
                MessageTitle = MsgBoxTitle;
            else
            {
                    MessageTitle = pMessageBoxTitle;
            }

            // TYPE_START and TYPE_END match no case, so they never show a box.
            switch (MessageType)
            {
                case CLSFW_LOG.LogMessageType.TYPE_INFORMATION:
                    MessageBox.Show(Message, string.IsNullOrEmpty(MessageTitle) ? "Informazione" : MessageTitle, MessageBoxButton.OK, MessageBoxImage.Information);
                    break; 
                case CLSFW_LOG.LogMessageType.TYPE_WARNING:
                    MessageBox.Show(Message, string.IsNullOrEmpty(MessageTitle) ? "Attenzione" : MessageTitle, MessageBoxButton.OK, MessageBoxImage.Warning);
                    break; 
                case CLSFW_LOG.LogMessageType.TYPE_ERROR:
                    MessageBox.Show(Message, string.IsNullOrEmpty(MessageTitle) ? "Errore" : MessageTitle, MessageBoxButton.OK, MessageBoxImage.Error);
                    break;
            }
        }

        /// <summary>
        /// Chosen when the value is cast to object; SqlParameter infers the database type from that
        /// value.
        /// </summary>
        private System.Data.Common.DbParameter GetParameter(string Name, object value, System.Data.ParameterDirection Direction = System.Data.ParameterDirection.Input)
        {
            // Both overloads check the driver because they always build SqlParameter objects.
            if (pDatabase.Driver !=  CLSFW_DATABASE.EnumDataBaseDriver.SQLSERVER)
                throw new Exception("CLSFW_LOG: Driver non supportato");

            return new System.Data.SqlClient.SqlParameter(Name, value) { Direction = Direction };
        }

        private System.Data.Common.DbParameter GetParameter(string Name, System.Data.SqlDbType type, System.Data.ParameterDirection Direction = System.Data.ParameterDirection.Input)
        {
            if (pDatabase.Driver != CLSFW_DATABASE.EnumDataBaseDriver.SQLSERVER)
                throw new Exception("CLSFW_LOG: Driver non supportato");

            return new System.Data.SqlClient.SqlParameter(Name, type) { Direction = Direction };
        }

        #endregion
    }
}
