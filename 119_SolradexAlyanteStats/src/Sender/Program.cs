/*
 * Collects usage statistics from the database and sends them at most once per run, guarded by a
 * control row in FW6L_SENDSTATLOG. Main reads four arguments and opens one shared SqlConnection,
 * then refuses to start while a non-expired run is still open. It inserts a start row, builds a
 * StatisticMessage from many queries, sends it through StatSender and closes the control row with
 * a result code. The three statistics tables are emptied only after a successful send, so a failed
 * run leaves its data for the next attempt. All state lives in static fields: ReadArgs sets the
 * connection and arguments, Main then sets the timeout and frequency, and AddPolyedroVersion sets
 * the portal credentials just before GetVersioniPolyedro reads them.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Data.SqlClient;
using System.Xml.Serialization;
using Solradex.Alyante.Stats.Utils;
using System.Runtime.InteropServices;
using Solradex.Alyante.Stats.InfoSender;
using Solradex.Alyante.Stats.Sender.Log;
using Solradex.Alyante.Stats.Sender.Response;
using SolraDex.Alyante.Security;
using EVSAVAN;

namespace Solradex.Alyante.Stats.Sender
{
    /// <summary>
    /// Every method shares the single connection in _conn, so ReadArgs must succeed before any
    /// other method runs.
    /// </summary>
    class Program
    {
        /// <summary>
        /// Portal endpoint and credentials for the version query. AddPolyedroVersion overwrites
        /// them for each matching FW90 row and GetVersioniPolyedro reads them right after, so with
        /// several rows the last one read wins.
        /// </summary>
        private static string URLTPAUTH;
        private static string TPWSUSERAUTH;
        /// <summary>
        /// Holds the password after DecryptPWD, not the text stored in FW90.
        /// </summary>
        private static string TPWSPWDAUTH;
        // Parametri settati da args
        private static string _connstring = "";
        private static string _numbuild;
        private static string _numver;
        private static string _nomeProgramma;
        /// <summary>
        /// OpenConnection opens it, and every query and stored procedure call in the class reuses
        /// it.
        /// </summary>
        private static SqlConnection _conn;
        /// <summary>
        /// _sendtimeout is the number of minutes after which an open send row counts as stale.
        /// _statfrequency is the number of days added to today for the next scheduled date. Main
        /// sets both from CLSFW_STATUTILS before any check runs.
        /// </summary>
        private static int _sendtimeout, _statfrequency;

        /// <summary>
        /// Codes written to FW6L_INDRESULT: INCORSO when the row is inserted, then OK, ERRORI or
        /// TIMEOUT when UpdateStartRecord closes it.
        /// </summary>
        private enum enm_result
        {
            INCORSO = 0,
            OK = 1,
            ERRORI = -1,
            TIMEOUT = -99
        }

        /// <summary>
        /// Returns false without trying when no connection string was set. Any exception from the
        /// constructor or from Open is turned into false, so Main only sees success or failure.
        /// </summary>
        private static bool OpenConnection()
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

        static void Main(string[] args)
        {
            // Recupero ultimo invio
            int StatRecordID = 0;

            // Failures after the start row exists close that row as ERRORI, either in the else
            // branch or in the catch, so the next run does not have to wait for the timeout.
            try
            {
                // Apro log scrittura
                Log.Singleton<LogWriter>.Instance.IsDebugModeOn = true;
                // The empty entry before INIZIO separates this run from earlier ones in the log.
                Log.Singleton<LogWriter>.Instance.Write("");
                Log.Singleton<LogWriter>.Instance.Write("INIZIO");

                // Riempio variabili d'ambiente da lanciatore
                if (!ReadArgs(args))
                {
                    // With exactly four arguments the failure came from opening the connection, so
                    // Skip(1) leaves the connection string out of the log. With any other count,
                    // every argument is logged as received. Example: four arguments log only the
                    // name, version and build.
                    Log.Singleton<LogWriter>.Instance.Write("ERRORE - Argomenti da riga di comando mancanti o dati di connessione non corretti. Stringa inviata: \"" + string.Join("\" \"", args.Skip(args.Length == 4 ? 1 : 0)) + "\"");
                    Log.Singleton<LogWriter>.Instance.Write("------------- FINE -------------");
                    return;
                }

                Solradex.Alyante.Stats.Utils.CLSFW_STATUTILS CLSFWUTILS = new CLSFW_STATUTILS();
                // These are read before CheckStatRunning and CreateXML, which use both values.
                _sendtimeout = CLSFWUTILS.SENDTIMEOUT;
                _statfrequency = CLSFWUTILS.STATFREQUENCY;
                Log.Singleton<LogWriter>.Instance.Write("Settaggio timeout: " + _sendtimeout.ToString() + " minuti");
                Log.Singleton<LogWriter>.Instance.Write("Settaggio frequenza invio: " + _statfrequency.ToString() + " giorni");

                // Controllo se ci sono immissioni schedulate
                if (CheckStatRunning())
                {
                    // Either a recent open run or a failed read of FW6L ends up here.
                    Log.Singleton<LogWriter>.Instance.Write("ERRORE - Un invio risulta già attivo.");
                    Log.Singleton<LogWriter>.Instance.Write("------------- FINE -------------");
                    return;
                }

                // Inserisco nuovo record di controllo
                StatRecordID = InsertStartRecord();
                // Zero means either that an open row appeared between the check and the insert, or
                // that the insert threw. Both end the run without sending.
                if (StatRecordID == 0)
                {
                    Log.Singleton<LogWriter>.Instance.Write("ERRORE - Creazione nuovo record di invio fallito.");
                    Log.Singleton<LogWriter>.Instance.Write("------------- FINE -------------");
                    return;
                }
                Log.Singleton<LogWriter>.Instance.Write("Creato nuovo record di invio numero: " + StatRecordID.ToString());

                // Creo XML
                string uuid;
                // CreateXML also fills uuid, which SendStats passes to the sender along with the
                // message.
                StatisticMessage sm = CreateXML(out uuid);
                int res;
                BaseResponse response = SendStats(sm, uuid, out res);

                // Success needs both a zero return code from StatSender.Send and a response that
                // reports success.
                if (res == 0 && response.IsSuccess())
                {
                    Log.Singleton<LogWriter>.Instance.Write("Invio effettuato con successo!");
                    UpdateStartRecord(StatRecordID, enm_result.OK);
                    // The delete comes after the row is marked OK, so a delete error is only
                    // logged and does not change the recorded result.
                    SvuotaStatistiche();
                }
                else
                {
                    // A non-zero code or an unsuccessful response marks the row ERRORI and leaves
                    // the statistics tables untouched.
                    Log.Singleton<LogWriter>.Instance.Write("Invio fallito!");
                    UpdateStartRecord(StatRecordID, enm_result.ERRORI);
                }
                Log.Singleton<LogWriter>.Instance.Write("------------- FINE -------------");
            }
            catch (Exception ex)
            {
                // A zero id means the failure happened before a control row was created, so there
                // is nothing to close.
                if (StatRecordID != 0)
                    UpdateStartRecord(StatRecordID, enm_result.ERRORI);
                Log.Singleton<LogWriter>.Instance.Write("Errore generico in Main. Errore: ", ex);
            }
        }

        private static void SvuotaStatistiche()
        {
            try
            {
                // One batch clears menu usage, LAN machine and print statistics together. Errors
                // are only logged.
                string sqls = " DELETE FROM FW5H_PROGRAMSTATS " +
                              " DELETE FROM FW5I_LANSTAT " +
                              " DELETE FROM FW5J_PRINTSTATS";
                using (SqlCommand com = new SqlCommand(sqls, _conn))
                {
                    com.ExecuteNonQuery();
                }
            }
            catch (Exception ex)
            {
                Log.Singleton<LogWriter>.Instance.Write("Errore in eliminazione statistiche: ", ex);
            }
        }

        private static bool ReadArgs(string[] a)
        {
            // Exactly four positional values are expected: connection string, program name,
            // version and build.
            if (a.Length != 4)
                return false;

            _connstring = a[0];
            // Imposto proprietà di connessione
            if (!_connstring.Contains("MultipleActiveResultSets"))
                _connstring += ";MultipleActiveResultSets=True";
            _nomeProgramma = a[1];
            _numver = a[2];
            _numbuild = a[3];
            // ReadArgs returns the result of opening the connection, so bad connection data and a
            // wrong argument count look the same to Main.
            return OpenConnection();
        }

        /// <summary>
        /// Returns true to block a new send. Only the first open row is examined: if it started
        /// more than _sendtimeout minutes ago, it is closed as TIMEOUT and false is returned;
        /// otherwise true is returned. Example: a timeout of 60, a start at 10:00 and a current
        /// time of 11:05 give 11:05 &gt; 11:00, so the row times out. No open rows gives false.
        /// </summary>
        private static bool CheckStatRunning()
        {
            try
            {
                string sql = " SELECT * FROM FW6L_SENDSTATLOG WHERE FW6L_FLGCOMPLETED = 0 ";
                using (SqlCommand comm = new SqlCommand(sql, _conn))
                {
                    using (SqlDataReader del = comm.ExecuteReader())
                    {
                        if (del == null)
                            return false;
                        while (del.Read())
                        {
                            DateTime DTInizio = del.GetDateTime(del.GetOrdinal("FW6L_START"));
                            if (DateTime.Now > DTInizio.AddMinutes(_sendtimeout))
                            {
                                int StatID = del.GetInt32(del.GetOrdinal("FW6L_ID"));
                                // The reader is closed before UpdateStartRecord runs its own
                                // command on the connection.
                                del.Close();
                                UpdateStartRecord(StatID, enm_result.TIMEOUT);
                                return false;
                            }
                            else
                                return true;
                        }
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                Log.Singleton<LogWriter>.Instance.Write("Errore in lettura tabella FW6L. Errore: ", ex);
                // A read error is treated like an active send, so Main stops instead of starting
                // another run.
                return true;
            }
        }

        static string GetServerDatabaseUUID()
        {
            SqlCommand sqlComm = new SqlCommand() { Connection = _conn, CommandType = CommandType.StoredProcedure, CommandText = "SPFW_GETSERVERDATABASEUUID" };
            SqlParameter parUUID = new SqlParameter() { ParameterName = "@text", Direction = ParameterDirection.Output, DbType = DbType.String, Size = 32, SqlDbType = SqlDbType.VarChar };
            sqlComm.Parameters.Add(parUUID);
            try
            {
                sqlComm.ExecuteNonQuery();
                return sqlComm.Parameters["@text"].Value.ToString();
            }
            catch (SqlException ex)
            {
                Log.Singleton<LogWriter>.Instance.Write("Errore in GetServerDatabaseUUID: ", ex);
                return "";
            }
        }

        /// <summary>
        /// Closes a control row by stamping the end time, setting the completed flag and storing
        /// the numeric value of result. Failures are logged and swallowed, so callers carry on as
        /// if the update had worked.
        /// </summary>
        private static void UpdateStartRecord(int StatRecordID, enm_result result)
        {
            try
            {
                string sql = " UPDATE FW6L_SENDSTATLOG SET FW6L_END = GETDATE(), FW6L_FLGCOMPLETED = 1, FW6L_INDRESULT = " + (int)result + " WHERE FW6L_ID = " + StatRecordID;
                using (SqlCommand comm = new SqlCommand(sql, _conn))
                {
                    comm.ExecuteNonQuery();
                    Log.Singleton<LogWriter>.Instance.Write("Aggiornato record di log statistiche (" + StatRecordID.ToString() + "). Risultato: " + result.ToString());
                }
            }
            catch (Exception ex)
            {
                Log.Singleton<LogWriter>.Instance.Write("Errore in aggiornamento riga di log statistiche: ", ex);
                return;
            }
        }

        /// <summary>
        /// Checks and inserts in one batch, so the insert happens only when no open row exists.
        /// Returns the new identity, cast to int in SQL so that the (int) unboxing of ExecuteScalar
        /// succeeds. Returns 0 when an open row already exists or when the command throws.
        /// </summary>
        private static int InsertStartRecord()
        {
            try
            {
                string sql = " IF NOT EXISTS(SELECT TOP 1 1 FROM FW6L_SENDSTATLOG WHERE FW6L_FLGCOMPLETED = 0) BEGIN " +
                             "     INSERT INTO FW6L_SENDSTATLOG (FW6L_START, FW6L_INDRESULT) VALUES (GETDATE(), " + (int)enm_result.INCORSO + ");" +
                             "SELECT CAST(scope_identity() AS int) END " +
                             "     ELSE BEGIN SELECT 0 END ";
                using (SqlCommand comm = new SqlCommand(sql, _conn))
                {
                    return (int)comm.ExecuteScalar();
                }
            }
            catch (Exception ex)
            {
                Log.Singleton<LogWriter>.Instance.Write("Errore in inserimento riga di log statistiche: ", ex);
                return 0;
            }
        }

        /// <summary>
        /// Builds a message with one Message entry. The uuid is fetched before any statistics are
        /// gathered; when it is empty, the method returns null with uuid set to "" and skips every
        /// query below. The builder calls then fill the product, usage, network and customer nodes,
        /// and exceptions from the builders that catch nothing reach Main's catch.
        /// </summary>
        private static StatisticMessage CreateXML(out string uuid)
        {
            StatisticMessage message = new StatisticMessage();
            // The transport is sent without encryption, with the default key and block sizes.
            message.StatContent.Transport.Crypt = TransportInfo.CryptMode.None;
            message.StatContent.Transport.KeyId = "";
            message.StatContent.Transport.KeySize = "Default";
            message.StatContent.Transport.BlockSize = "Default";

            message.StatContent.Transport.Communication.Direction = "In";
            message.StatContent.Transport.Communication.CryptOut = "N";

            Message SingleMessage = new Message();
            // MTYPE
            SingleMessage.Id = "1";
            SingleMessage.Order = "1";
            SingleMessage.RefId = "";
            SingleMessage.RefcId = "";

            SingleMessage.MType.Name = "Statistiche1";
            SingleMessage.MType.RefYear = DateTime.Now.Year;
            SingleMessage.MType.GUI = "N";
            SingleMessage.MType.Scheduling.SchedMode = SchedulingInfo.SchedulingMode.Recurring;
            SingleMessage.MType.Scheduling.Progress = SchedulingInfo.ProgressType.Current;
            // Dates are built as yyyyMMdd by zero-padding each part: month 3 and day 5 become "03"
            // and "05", so the string always has eight digits.
            SingleMessage.MType.Scheduling.ActivationDate = DateTime.Now.Year.ToString("0000") + DateTime.Now.Month.ToString("00") + DateTime.Now.Day.ToString("00");
            // NextDate is today plus _statfrequency days. With a frequency of 30, a run on day 5
            // of a 31-day month gives day 4 of the next month.
            DateTime Next = DateTime.Now.AddDays(_statfrequency);
            SingleMessage.MType.Scheduling.ExpireDate = "";
            SingleMessage.MType.Scheduling.NextDate = Next.Year.ToString("0000") + Next.Month.ToString("00") + Next.Day.ToString("00");
            SingleMessage.Sender.SenderType = SenderType.Alyante;

            uuid = GetServerDatabaseUUID();
            // Nessuna instanza attiva in installazione
            if (uuid == "")
                return null;

            // The same uuid identifies both the installation and the product, and it is also the
            // value passed to the sender.
            SingleMessage.Sender.Installation.CId = uuid;
            // _nomeProgramma is the second command-line argument.
            SingleMessage.Sender.Installation.Products.Product.Name = GetNomeProdotto(_nomeProgramma);
            SingleMessage.Sender.Installation.Products.Product.Release = _numver;
            SingleMessage.Sender.Installation.Products.Product.Build = _numbuild;
            SingleMessage.Sender.Installation.Products.Product.CID = uuid;
            // The server and database names come straight from the open connection.
            SingleMessage.Sender.Installation.Custom.SQLServerName = _conn.DataSource;
            SingleMessage.Sender.Installation.Custom.DatabaseName = _conn.Database;

            // Versioni Polyedro
            AddPolyedroVersion(SingleMessage.Sender.Installation.Products.Product);
            StatsInfo stats = SingleMessage.Sender.Installation.Products.Product.Stats;

            AddCompanies(stats.Counters.Companies);
            AddGenericCounters(stats.Counters);

            // AddMenuStats runs before AddReportStat, so when there are menu rows it is the one
            // that creates stats.Usage together with its UsageLogs list.
            AddMenuStats(stats);
            AddReportStat(stats);

            // LAN
            SingleMessage.Sender.System.Network.Mode = SendMode.Reset;
            NetworkInfo Network_Info = SingleMessage.Sender.System.Network;
            // AddLanStats always adds at least one entry, using a placeholder when FW5I_LANSTAT is
            // empty.
            AddLanStats(Network_Info);

            // CLIENTI E SERVER
            SingleMessage.Body.Customer = AddCustomerInfos();

            // Only this one Message is added to the communication list.
            message.StatContent.Transport.Communication.Messages.Add(SingleMessage);

            return message;
        }

        /// <summary>
        /// Reads only the first FW90 row for service 1. A non-empty procedure id gives "Alyante
        /// Enterprise" or "Alyante Start", an empty one gives "Jalvotro" plus the name. No row returns
        /// "", and a query error falls back to the Jalvotro form.
        /// </summary>
        private static string GetNomeProdotto(string pNome)
        {
            try
            {
                string sql = " SELECT FW90_IDPROCEDURATP FROM FW90_TPSERVICES WHERE FW90_IDSERVIZIO = 1 ";
                using (SqlCommand comm = new SqlCommand(sql, _conn))
                {
                    using (SqlDataReader rd = comm.ExecuteReader())
                    {
                        if (rd != null)
                        {
                            while (rd.Read())
                            {
                                if (rd["FW90_IDPROCEDURATP"].ToString() != "")
                                {
                                    if (pNome == "Enterprise")
                                        return string.Format("Alyante {0}", pNome);
                                    else
                                        return string.Format("Alyante Start");
                                }
                                else
                                    return string.Format("Jalvotro {0}", pNome);
                            }
                        }
                    }
                }
                return "";
            }
            catch (Exception)
            {
                return string.Format("Jalvotro {0}", pNome);
            }
        }

        /// <summary>
        /// Fills the reseller VAT number, the customer tax id and the license data. The reseller
        /// and customer loops overwrite the field on every row, so with several rows the last one
        /// returned wins. With no rows the fields stay as the CustomerInfo constructor left them.
        /// Exceptions are not caught here and end in Main's catch.
        /// </summary>
        private static CustomerInfo AddCustomerInfos()
        {
            CustomerInfo ci = new CustomerInfo();

            // Rivenditore
            using (SqlCommand comm = new SqlCommand(" SELECT * FROM FW61_RIVENDITORI ", _conn))
            {
                using (SqlDataReader rd = comm.ExecuteReader())
                {
                    if (rd != null)
                    {
                        while (rd.Read())
                        {
                            ci.PIvaRivenditore = rd["FW61_PIVA"].ToString().Trim();
                        }
                    }
                }
            }

            // Client
            using (SqlCommand comm = new SqlCommand(" SELECT * FROM FW62_CLIENTI ", _conn))
            {
                using (SqlDataReader rd = comm.ExecuteReader())
                {
                    if (rd != null)
                    {
                        while (rd.Read())
                        {
                            ci.PIvaCliente = rd["FW62_PIVACODFISC"].ToString().Trim();
                        }
                    }
                }
            }

            // Licenza
            using (SqlCommand comm = new SqlCommand(" SELECT TOP 1 * FROM FW63_LICENZE ", _conn))
            {
                using (SqlDataReader rd = comm.ExecuteReader())
                {
                    if (rd != null)
                    {
                        while (rd.Read())
                        {
                            // Only the first license row is read. The creation and update dates
                            // are both set to its release date in yyyyMMdd form.
                            ci.CodiceLicenza = rd["FW63_NUMLICENZA"].ToString().Trim();
                            ci.ChiaveAttivazione = rd["FW63_KEYATTIVAZIONE"].ToString().Trim();
                            // GetDateTime throws on a NULL release date, which ends the whole run
                            // through Main's catch.
                            DateTime data = rd.GetDateTime(rd.GetOrdinal("FW63_DATARILASCIO"));
                            ci.DataCreazione = data.Year.ToString("0000") + data.Month.ToString("00") + data.Day.ToString("00");
                            ci.DataAggiornamento = ci.DataCreazione;
                        }
                    }
                }
            }

            return ci;
        }

        /// <summary>
        /// Adds one ClientInfo per FW5I_LANSTAT row. ISNULL in the query replaces NULL columns, and
        /// the C# checks turn empty strings into "?" as well. FW5I_MEMORY defaults to '' instead,
        /// so the MB suffix logic below receives an empty value.
        /// </summary>
        private static void AddLanStats(NetworkInfo nn)
        {
            using (SqlCommand comm = new SqlCommand(" SELECT		ISNULL(FW5I_PCNAME,'?')		AS FW5I_PCNAME, \n" +
                                                    " 			ISNULL(FW5I_INDTIPO,0) AS FW5I_INDTIPO, \n" +
                                                    " 			CASE ISNULL(FW5I_INDTIPO,0) WHEN 0 THEN 'DBServer' WHEN 1 THEN 'Client' END AS DESCRTIPO, \n" +
                                                    " 			ISNULL(FW5I_USERNAME,'?')			AS FW5I_USERNAME, \n" +
                                                    " 			ISNULL(FW5I_SESSION,'?')			AS FW5I_SESSION, \n" +
                                                    " 			ISNULL(FW5I_BIOSUUID,'?')			AS FW5I_BIOSUUID, \n" +
                                                    "  \n" +
                                                    " 			ISNULL(FW5I_CPUNAME,'?')			AS FW5I_CPUNAME, \n" +
                                                    " 			ISNULL(FW5I_CPUCORES,'?')			AS FW5I_CPUCORES, \n" +
                                                    " 			ISNULL(FW5I_CPULOGICALPROC,'?')		AS FW5I_CPULOGICALPROC, \n" +
                                                    " 			ISNULL(FW5I_MEMORY,'')				AS FW5I_MEMORY, \n" +
                                                    " 			ISNULL(FW5I_DISPLAY,'?')			AS FW5I_DISPLAY, \n" +
                                                    " 			ISNULL(FW5I_DISPLAYMODE,'?')		AS FW5I_DISPLAYMODE, \n" +
                                                    "  \n" +
                                                    " 			ISNULL(FW5I_OSNAME,'?')				AS FW5I_OSNAME, \n" +
                                                    " 			ISNULL(FW5I_OSVERSION,'?')			AS FW5I_OSVERSION, \n" +
                                                    " 			ISNULL(FW5I_OSARCH,'?')				AS FW5I_OSARCH, \n" +
                                                    " 			ISNULL(FW5I_SQLVER,'?')				AS FW5I_SQLVER, \n" +
                                                    " 			'?' AS SQLLanguage, \n" +
                                                    " 			ISNULL(FW5I_SQLEDITION,'?')			AS FW5I_SQLEDITION, \n" +
                                                    " 			ISNULL(FW5I_OFFICEVER,'?')			AS FW5I_OFFICEVER \n" +
                                                    " FROM		FW5I_LANSTAT  \n", _conn))
            {
                using (SqlDataReader rd = comm.ExecuteReader())
                {
                    if (rd != null)
                    {
                        if (rd.HasRows)
                        {
                            while (rd.Read())
                            {
                                ClientInfo.ClientType tipo = ClientInfo.ClientType.Other;
                                // FW5I_INDTIPO 0 maps to DBServer and 1 maps to Client; any other
                                // value keeps Other. GetByte throws unless the value arrives as a
                                // tinyint.
                                if (rd.GetByte(rd.GetOrdinal("FW5I_INDTIPO")) == 0)
                                    tipo = ClientInfo.ClientType.DBServer;
                                else if (rd.GetByte(rd.GetOrdinal("FW5I_INDTIPO")) == 1)
                                    tipo = ClientInfo.ClientType.Client;

                                // Valorizzazione nodo cliente
                                ClientInfo cliente = new ClientInfo()
                                {
                                    Name = (rd["FW5I_PCNAME"].ToString() == "" ? "?" : rd["FW5I_PCNAME"].ToString()),
                                    Type = tipo,
                                    UserName = (rd["FW5I_USERNAME"].ToString() == "" ? "?" : rd["FW5I_USERNAME"].ToString()),
                                    SessionName = (rd["FW5I_SESSION"].ToString() == "" ? "?" : rd["FW5I_SESSION"].ToString()),
                                    BiosUUID = (rd["FW5I_BIOSUUID"].ToString() == "" ? "?" : rd["FW5I_BIOSUUID"].ToString()),
                                    Mode = SendMode.Reset
                                };

                                // Valorizzazione nodo hardware
                                cliente.Hardware.Processor = (rd["FW5I_CPUNAME"].ToString() == "" ? "?" : rd["FW5I_CPUNAME"].ToString());
                                cliente.Hardware.Core = (rd["FW5I_CPUCORES"].ToString() == "" ? "?" : rd["FW5I_CPUCORES"].ToString());
                                cliente.Hardware.LogicProcessor = (rd["FW5I_CPULOGICALPROC"].ToString() == "" ? "?" : rd["FW5I_CPULOGICALPROC"].ToString());
                                string Memoria;
                                // Adds " MB" only when the text does not already end with MB.
                                // Example: "4096" becomes "4096 MB", "4096MB" stays as it is, and
                                // an empty value becomes " MB".
                                if (rd["FW5I_MEMORY"].ToString().EndsWith("MB"))
                                    Memoria = rd["FW5I_MEMORY"].ToString();
                                else
                                    Memoria = rd["FW5I_MEMORY"].ToString() + " MB";
                                cliente.Hardware.RAM = Memoria;
                                cliente.Hardware.Display = (rd["FW5I_DISPLAY"].ToString() == "" ? "?" : rd["FW5I_DISPLAY"].ToString());
                                cliente.Hardware.DisplayMode = (rd["FW5I_DISPLAYMODE"].ToString() == "" ? "?" : rd["FW5I_DISPLAYMODE"].ToString());

                                // Valorizzazione nodo software
                                cliente.Software.OS = (rd["FW5I_OSNAME"].ToString() == "" ? "?" : rd["FW5I_OSNAME"].ToString());
                                cliente.Software.OSVersion = (rd["FW5I_OSVERSION"].ToString() == "" ? "?" : rd["FW5I_OSVERSION"].ToString());
                                cliente.Software.OSArchitecture = (rd["FW5I_OSARCH"].ToString() == "" ? "?" : rd["FW5I_OSARCH"].ToString());
                                // OSBits reuses the architecture column, since the query has no
                                // separate column for bits.
                                cliente.Software.OSBits = (rd["FW5I_OSARCH"].ToString() == "" ? "?" : rd["FW5I_OSARCH"].ToString());
                                cliente.Software.SQLNumericVersion = (rd["FW5I_SQLVER"].ToString() == "" ? "?" : rd["FW5I_SQLVER"].ToString());
                                // SQLLanguage is the constant '?' from the query, so it is always
                                // "?".
                                cliente.Software.SQLLanguage = (rd["SQLLanguage"].ToString() == "" ? "?" : rd["SQLLanguage"].ToString());
                                cliente.Software.SQLEdition = (rd["FW5I_SQLEDITION"].ToString() == "" ? "?" : rd["FW5I_SQLEDITION"].ToString());
                                cliente.Software.OfficeVersion = (rd["FW5I_OFFICEVER"].ToString() == "" ? "?" : rd["FW5I_OFFICEVER"].ToString());

                                // Aggiungo il cliente
                                nn.Items.Add(cliente);
                            }
                        }
                        else
                        {
                            // An empty table still produces one placeholder entry, named
                            // Nessun_client_o_server_rilevato, with every other field set to "?".
                            ClientInfo.ClientType tipo = ClientInfo.ClientType.Other;
                            ClientInfo cliente = new ClientInfo()
                            {
                                Name = "Nessun_client_o_server_rilevato",
                                Type = tipo,
                                UserName = "?",
                                SessionName = "?",
                                BiosUUID = "?",
                                Mode = SendMode.Reset
                            };
                            cliente.Hardware.Processor = "?";
                            cliente.Hardware.Core = "?";
                            cliente.Hardware.LogicProcessor = "?";
                            cliente.Hardware.RAM = "?";
                            cliente.Hardware.Display = "?";
                            cliente.Hardware.DisplayMode = "?";
                            cliente.Software.OS = "?";
                            cliente.Software.OSVersion = "?";
                            cliente.Software.OSArchitecture = "?";
                            cliente.Software.OSBits = "?";
                            cliente.Software.SQLNumericVersion = "?";
                            cliente.Software.SQLLanguage = "?";
                            cliente.Software.SQLEdition = "?";
                            cliente.Software.OfficeVersion = "?";

                            nn.Items.Add(cliente);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Reads active FW90 rows for service 1 that have a non-zero procedure id. For each row it
        /// stores the portal URL, user and decrypted password in the static fields, queries the
        /// portal, and writes the main and bugfix versions into Product.Custom, which is created on
        /// first use. With no rows, Custom is left untouched and no portal call is made. With
        /// several rows, the last row's versions remain.
        /// </summary>
        private static void AddPolyedroVersion(ProductInfo pr)
        {
            using (SqlCommand com = new SqlCommand("select * from FW90_TPSERVICES WHERE ISNULL(FW90_IDPROCEDURATP, 0) <> 0 AND FW90_FLGATTIVO = 1 AND FW90_IDSERVIZIO = 1", _conn))
            {
                using (SqlDataReader sv = com.ExecuteReader())
                {
                    if (sv != null)
                    {
                        while (sv.Read())
                        {
                            if (pr.Custom == null)
                                pr.Custom = new ProductCustomInfo();
                            URLTPAUTH = sv["FW90_URL"].ToString();
                            TPWSUSERAUTH = sv["FW90_USERAUTH"].ToString();
                            TPWSPWDAUTH = DecryptPWD(sv["FW90_PWDAUTH"].ToString());
                            string verMain;
                            string hotfix;
                            GetVersioniPolyedro(out verMain, out hotfix);
                            pr.Custom.VersionePolyedroMain = verMain;
                            pr.Custom.VersionePolyedroBugFix = hotfix;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Starts both versions at "?" and keeps them when the portal reports an error or lists no
        /// entry whose Application is exactly "main" or "bugfix". It uses the static credentials,
        /// so AddPolyedroVersion must set them first.
        /// </summary>
        private static void GetVersioniPolyedro(out string verMain, out string verBugFix)
        {
            verMain = "?";
            verBugFix = "?";
            CLSFW_ADMINAUTH auth = new CLSFW_ADMINAUTH()
            {
                EndPointUrl = URLTPAUTH,
                UserName = TPWSUSERAUTH,
                Password = TPWSPWDAUTH
            };
            CLSFW_RET_PROCEDURA ret = auth.GetPortalVersion();
            if (!ret.IsError)
            {
                foreach (EVSAVAN.CLSFW_VERSION item in ret.Versions)
                {
                    if (item.Application == "main")
                        verMain = item.Version.ToString();
                    if (item.Application == "bugfix")
                        verBugFix = item.Version.ToString();
                }
            }
        }

        /// <summary>
        /// Passes the stored text to PasswordStorage.XORDecrypt and returns its result unchanged.
        /// </summary>
        private static string DecryptPWD(string ToDecrypt)
        {
            PasswordStorage pass = new PasswordStorage();
            return pass.XORDecrypt(ToDecrypt);
        }

        /// <summary>
        /// UNPIVOT turns the nine per-action counter columns of each FW5J_PRINTSTATS row into one
        /// row per action, and the WHERE keeps only positive counts. Example: a report with
        /// COUNTSTAMPA 3 and COUNTMAIL 1 yields two rows, IDACTION 3 'Stampa' and IDACTION 5
        /// 'Mail'. Each row becomes a Report MenuItemInfo in Usage.MenuInfos.
        /// </summary>
        private static void AddReportStat(StatsInfo st)
        {
            try
            {
                // Report usati da stampante
                using (SqlCommand comm = new SqlCommand("SELECT	FW5J_NOMERPT, FW5J_FLGPRS, FW5J_IDVOCETS_FW50, " +
                    "		CASE IDACTION " +
                    "		WHEN 'FW5J_COUNTESPORTA' THEN 1 " +
                    "		WHEN 'FW5J_COUNTANTEPRIMA' THEN 2 " +
                    "		WHEN 'FW5J_COUNTSTAMPA' THEN 3 " +
                    "		WHEN 'FW5J_COUNTFAX' THEN 4 " +
                    "		WHEN 'FW5J_COUNTMAIL' THEN 5 " +
                    "		WHEN 'FW5J_COUNTLDISTR' THEN 6 " +
                    "		WHEN 'FW5J_COUNTPEC' THEN 7 " +
                    "		WHEN 'FW5J_COUNTKNOS' THEN 8 " +
                    "		WHEN 'FW5J_COUNTCCT' THEN 9		" +
                    "		END AS IDACTION, " +
                    "		CASE IDACTION " +
                    "		WHEN 'FW5J_COUNTESPORTA' THEN 'Esporta' " +
                    "		WHEN 'FW5J_COUNTANTEPRIMA' THEN 'Anteprima' " +
                    "		WHEN 'FW5J_COUNTSTAMPA' THEN 'Stampa' " +
                    "		WHEN 'FW5J_COUNTFAX' THEN 'fax' " +
                    "		WHEN 'FW5J_COUNTMAIL' THEN 'Mail' " +
                    "		WHEN 'FW5J_COUNTLDISTR' THEN 'ListaDistribuzione' " +
                    "		WHEN 'FW5J_COUNTPEC' THEN 'Pec' " +
                    "		WHEN 'FW5J_COUNTKNOS' THEN 'Knos' " +
                    "		WHEN 'FW5J_COUNTCCT' THEN 'CCt' " +
                    "		END AS [ACTION], " +
                    "		COUNTERCOUNT " +
                    "FROM ( " +
                    "	SELECT	FW5J_NOMERPT, FW5J_FLGPRS, FW5J_IDVOCETS_FW50, " +
                    "			FW5J_COUNTESPORTA, FW5J_COUNTANTEPRIMA, FW5J_COUNTSTAMPA, " +
                    "			FW5J_COUNTFAX, FW5J_COUNTMAIL, FW5J_COUNTLDISTR, " +
                    "			FW5J_COUNTPEC, FW5J_COUNTKNOS, FW5J_COUNTCCT " +
                    "	FROM FW5J_PRINTSTATS) P " +
                    "UNPIVOT " +
                    "	(COUNTERCOUNT FOR IDACTION IN ( " +
                    "			FW5J_COUNTESPORTA, FW5J_COUNTANTEPRIMA, FW5J_COUNTSTAMPA, " +
                    "			FW5J_COUNTFAX, FW5J_COUNTMAIL, FW5J_COUNTLDISTR, " +
                    "			FW5J_COUNTPEC, FW5J_COUNTKNOS, FW5J_COUNTCCT) " +
                    "	) AS UNPVT " +
                    "WHERE COUNTERCOUNT > 0", _conn))
                {
                    using (SqlDataReader rd = comm.ExecuteReader())
                    {
                        if (rd != null)
                        {
                            while (rd.Read())
                            {
                                // Usage and MenuInfos are created only when needed, on the first
                                // report row.
                                if (st.Usage == null)
                                    st.Usage = new UsageInfo();

                                if (st.Usage.MenuInfos == null)
                                    st.Usage.MenuInfos = new List<MenuItemInfo>();

                                MenuItemInfo mi = new MenuItemInfo()
                                {
                                    Mode = MenuMode.Add,
                                    Description = rd["FW5J_NOMERPT"].ToString(),
                                    type = MenuItemInfo.enmType.Report,
                                    pers = rd.GetByte(rd.GetOrdinal("FW5J_FLGPRS")),
                                    idAction = rd.GetInt32(rd.GetOrdinal("IDACTION")),
                                    Action = rd["ACTION"].ToString(),
                                    Counter = rd.GetInt32(rd.GetOrdinal("COUNTERCOUNT"))
                                };
                                // idMenu is set only when the FW50 menu id is present. It is read
                                // as a decimal and narrowed to int.
                                if (!rd.IsDBNull(rd.GetOrdinal("FW5J_IDVOCETS_FW50")))
                                    mi.idMenu = (int)rd.GetDecimal(rd.GetOrdinal("FW5J_IDVOCETS_FW50"));

                                // Code joins fixed-width parts with dots and drops the report
                                // name's extension. Example: idMenu 12, pers 1, idAction 3 and
                                // Description "Fattura.rpt" give "RPT.00012.1.03.Fattura", which
                                // is then passed through Truncate(255). A Description with no dot
                                // makes Substring throw, and the catch below handles it.
                                mi.Code = string.Format("RPT." + mi.idMenu.ToString("00000") + "." + mi.pers.ToString("0") + "." + mi.idAction.ToString("00") + "." + mi.Description.Substring(0, mi.Description.LastIndexOf("."))).Truncate(255);

                                st.Usage.MenuInfos.Add(mi);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors here go only to the console, not to the log. Reports added before the
                // failure stay in the list.
                Console.WriteLine(ex.Message);
            }
        }

        /// <summary>
        /// Adds one UsageLog per FW5H_PROGRAMSTATS row, in timestamp order. When the menu item is
        /// unknown, the description falls back to 'Voce di menù' plus the id. The user is FW07_TSID
        /// when it is non-empty, otherwise FW07_USERNAME. Exceptions are not caught here.
        /// </summary>
        private static void AddMenuStats(StatsInfo st)
        {
            using (SqlCommand comm = new SqlCommand(" SELECT	FW5H_IDVOCETS_FW50, ISNULL(FW50_PROGRAMMI.FW50_DESCR, 'Voce di menù ' + CONVERT(VARCHAR(4), FW5H_IDVOCETS_FW50)) AS FW50_DESCR, \n" +
                                                    "			FW5H_TIMESTAMP, CASE WHEN ISNULL(FW07_TSID, '') = '' THEN FW07_USERNAME ELSE FW07_TSID END AS USERNAME\n" +
                                                    " FROM		FW5H_PROGRAMSTATS \n" +
                                                    "			LEFT JOIN FW50_PROGRAMMI \n" +
                                                    "				ON FW50_IDVOCETS = FW5H_IDVOCETS_FW50 \n" +
                                                    "			LEFT JOIN FW07_APPUSER\n" +
                                                    "				ON FW5H_IDUTENTE_FW07 = FW07_ID\n" +
                                                    " ORDER BY	FW5H_TIMESTAMP", _conn))
            {
                using (SqlDataReader rd = comm.ExecuteReader())
                {
                    if (rd != null)
                    {
                        while (rd.Read())
                        {
                            if (st.Usage == null)
                            {
                                st.Usage = new UsageInfo();
                                // UsageLogs is assigned only in the branch that creates a new
                                // UsageInfo.
                                if (st.Usage.UsageLogs == null)
                                    st.Usage.UsageLogs = new UsageLogsInfoList();
                            }
                            DateTime ts = (DateTime)rd["FW5H_TIMESTAMP"];
                            // The timestamp becomes fourteen digits in yyyyMMddHHmmss form, with
                            // the hour on a 24-hour clock.
                            UsageLog Log = new UsageLog(ts.Year.ToString("0000") + ts.Month.ToString("00") + ts.Day.ToString("00") + ts.Hour.ToString("00") + ts.Minute.ToString("00") + ts.Second.ToString("00"), rd["USERNAME"].ToString(), rd.GetInt32(rd.GetOrdinal("FW5H_IDVOCETS_FW50")), rd["FW50_DESCR"].ToString());
                            st.Usage.UsageLogs.Items.Add(Log);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds the counters that SPFW_ALYANTESTATSGENERICNEW returns for one company code and the
        /// current year. A code of 0 is logged and skipped. Any exception is logged, and the
        /// company keeps whatever counters were added before it.
        /// </summary>
        private static void AddCompanyCounters(CompanyInfo ditta, int codditta)
        {
            try
            {
                if (codditta == 0)
                {
                    Log.Singleton<LogWriter>.Instance.Write("Codice ditta non valido - Contatori aziendali non aggiunti");
                    return;
                }

                using (SqlCommand sqlComm = new SqlCommand() { Connection = _conn, CommandType = CommandType.StoredProcedure, CommandText = "SPFW_ALYANTESTATSGENERICNEW" })
                {
                    SqlParameter parDitta = new SqlParameter() { ParameterName = "@DITTA", Direction = ParameterDirection.Input, DbType = DbType.Int32, SqlDbType = SqlDbType.Int, Value = codditta };
                    SqlParameter parAnno = new SqlParameter() { ParameterName = "@ANNOCORRENTE", Direction = ParameterDirection.Input, DbType = DbType.Int32, SqlDbType = SqlDbType.Int, Value = DateTime.Now.Year };
                    sqlComm.Parameters.Add(parDitta);
                    sqlComm.Parameters.Add(parAnno);
                    using (SqlDataReader rd = sqlComm.ExecuteReader())
                    {
                        if (rd != null)
                        {
                            // Walks the result sets one after another. The outer loop stops at the
                            // first result set without rows, so any sets after an empty one are
                            // not read.
                            while (rd.HasRows)
                            {
                                while (rd.Read())
                                {
                                    // COUNTERCOUNT is kept as text here, whereas
                                    // AddGenericCounters reads it as an int.
                                    CompanyCounter counterItem = new CompanyCounter(rd.GetInt32(rd.GetOrdinal("COUNTERID")), rd[rd.GetOrdinal("COUNTERCOUNT")].ToString());
                                    ditta.Items.Add(counterItem);
                                }
                                rd.NextResult();
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Log.Singleton<LogWriter>.Instance.Write("Errore in AddCompanyCounters: ", ex);
            }
        }

        /// <summary>
        /// Calls SPFW_ALYANTESTATSGENERIC without parameters and adds every row of each result set
        /// as a GenericCounter with 1 as its first argument. The result-set loop stops at the first
        /// empty set, as in AddCompanyCounters. Only SqlException is caught; other errors, such as
        /// a column that is not an int, reach Main's catch.
        /// </summary>
        private static void AddGenericCounters(CountersInfo counters)
        {
            SqlCommand sqlComm = new SqlCommand() { Connection = _conn, CommandType = CommandType.StoredProcedure, CommandText = "SPFW_ALYANTESTATSGENERIC" };
            try
            {
                using (SqlDataReader rd = sqlComm.ExecuteReader())
                {
                    if (rd != null)
                    {
                        while (rd.HasRows)
                        {
                            while (rd.Read())
                            {
                                counters.Items.Add(new GenericCounter(1, rd.GetInt32(rd.GetOrdinal("COUNTERID")), rd.GetInt32(rd.GetOrdinal("COUNTERCOUNT"))));
                            }
                            rd.NextResult();
                        }
                    }
                }
            }
            catch (SqlException ex)
            {
                Log.Singleton<LogWriter>.Instance.Write("Errore in AddGenericCounters: ", ex);
            }
        }

        /// <summary>
        /// Adds one CompanyInfo per company joined to its general record, carrying the code, VAT
        /// number, tax code and name. It then sets Count to the number of companies read, which is
        /// 0 when there are none.
        /// </summary>
        private static void AddCompanies(CompaniesInfo companies)
        {
            CompanyInfo singleCompany;
            int CountDitte = 0;
            using (SqlCommand comm = new SqlCommand(" SELECT * FROM CG18_ANADITTABASE JOIN CG16_ANAGGEN ON CG18_CODICE_CG16 = CG16_CODICE ", _conn))
            {
                using (SqlDataReader rd = comm.ExecuteReader())
                {
                    if (rd != null)
                    {
                        while (rd.Read())
                        {
                            singleCompany = new CompanyInfo(rd["CG18_DITTA"].ToString(),
                                                            rd["CG16_PARTIVA"].ToString(),
                                                            rd["CG16_CODFISCALE"].ToString(),
                                                            rd["CG16_RAGSOANAG"].ToString(),
                                                            null);
                            try
                            {
                                // AddCompanyCounters runs a second command while this reader is
                                // still open, which relies on the multiple active result sets
                                // setting added in ReadArgs. A code that cannot be read as a
                                // decimal, or does not fit an int, is logged, and the company is
                                // still added without counters.
                                int codditta = decimal.ToInt32(rd.GetDecimal(rd.GetOrdinal("CG18_DITTA")));
                                AddCompanyCounters(singleCompany, codditta);
                            }
                            catch (Exception ex)
                            {
                                Log.Singleton<LogWriter>.Instance.Write("Codice ditta non valido - Contatori aziendali non aggiunti", ex);
                            }
                            
                            companies.Items.Add(singleCompany);
                            CountDitte++;
                        }
                    }
                    companies.Count = CountDitte;
                }
            }
        }

        /// <summary>
        /// Delegates to StatSender.Send: the returned code goes out through res and the response
        /// through the return value. Main needs both to judge success.
        /// </summary>
        private static BaseResponse SendStats(StatisticMessage stat, string uuid, out int res)
        {
            BaseResponse response;
            StatSender sender = new StatSender();
            res = sender.Send(uuid, stat, out response);
            return response;
        }
    }
}
