/*
 * Runs as a Windows service that, on a one-minute timer, works through queued requests held in one
 * or more SQL Server databases listed in its config file. OnStart reads the schedule settings from
 * appSettings (sbMode, sbTimer, sbLastExec, fileLogName) and then starts the timer. On each tick,
 * OnTimer uses the mode to decide whether a run is due; if so, it reloads the connection strings
 * and calls elaboraRealTime. elaboraRealTime opens each database, sets up a BRINOVO.CLSIE_NUCLEO
 * object per company and runs that company's pending sessions. OnTimer and OnStop share the
 * inElaborazione flag and the pause event, so a stop waits for a run in progress to finish. Every
 * message goes to a text file, with a new file each day.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.ServiceProcess;
using System.Text;
using System.Threading;
using System.Timers;
using System.Configuration;
using System.Collections;
using JalvotroMonitorEvent;
using SolraDex.Interceptor.BaseLibrary;
using System.Globalization;

namespace JalvotroSBService
{
    /// <summary>
    /// Provides the log interface through writeLog and writeErrorLog, which both append to the same
    /// daily file.
    /// </summary>
    public class SBService : ServiceBase, IJalvotroLog
    {
        /// <summary>
        /// Created only in OnStart and never when an update is in progress, so it can be null when
        /// OnStop runs.
        /// </summary>
        private System.Timers.Timer timer;                                           //-il timer di gestione
        /// <summary>
        /// Holds the last object built by InitializeBoNucleo; elaboraRealTime works with a local of
        /// the same name that hides this field.
        /// </summary>
        private BRINOVO.CLSIE_NUCLEO Pcls_NucleoGE;
        /// <summary>
        /// A directory taken from fileLogName; while it is null or empty, as before loadAppSettings
        /// sets it, logs go to the base directory.
        /// </summary>
        private string pathFileLog;
        private int eventId = 0;
        /// <summary>
        /// Hour and minute parts of sbTimer in one-time mode, so "07:30" gives {"07","30"}.
        /// </summary>
        private string[] lastExTimeHourMin;
        /// <summary>
        /// Starts at tsDisabilitata (0), the enum default, until loadAppSettings parses sbMode.
        /// </summary>
        private tsTipoTemporizzazione indTipoRealtime;
        /// <summary>
        /// Despite its name, this holds the next due time in interval mode: it is set to the start
        /// time plus the interval.
        /// </summary>
        private DateTime lastExecRealAllTime;
        /// <summary>
        /// Only its date is compared, so the one-time run happens at most once per calendar day.
        /// </summary>
        private DateTime lastExecRealOneTime;
        /// <summary>
        /// Time of day from which the one-time run is allowed.
        /// </summary>
        private TimeSpan timeReal;

        private string basepath = AppDomain.CurrentDomain.BaseDirectory;
        /// <summary>
        /// The path that SetConfig counts, creates and updates; the settings values themselves are
        /// read through ConfigurationManager.
        /// </summary>
        private string configfile = AppDomain.CurrentDomain.BaseDirectory + "JalvotroSBService.exe.config";
        /// <summary>
        /// Integer values 0, 1 and 2 correspond to the sbMode setting in the config.
        /// </summary>
        private enum tsTipoTemporizzazione
        {
            tsDisabilitata = 0,
            tsIntervallo,
            tsOneTime
        }

        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Releases the designer container only on explicit disposal, then lets ServiceBase clean
        /// up.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ServiceName = "Service1";
        }

        #region variabili private
        //-decripta la password di cofigurazione
        private ShaCrypt crypt = new ShaCrypt("CRYPT_KEY_PLACEHOLDER");
        //-connectionstring
        private ArrayList connectionStrings = new ArrayList();
        //-informazioni relative alla cultura specifica
        public CultureInfo MCulture = CultureInfo.CreateSpecificCulture("it-IT");	// Get the culture info  riferito a italia
        //-in elaborazione
        private bool inElaborazione = false;
        /// <summary>
        /// Minutes between interval-mode runs, parsed from sbTimer only when sbMode is 1.
        /// </summary>
        private double intervalloRealtime = 0;                      // >0 nel caso sia specificato un intervallo di esecuzione
        //-stato threading
        ManualResetEvent pause = new ManualResetEvent(false);
        #endregion
        public SBService()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Checks first for an update in progress. Any failure in that check is swallowed so the
        /// service still starts. An unregistered ProgID makes CreateObject throw.
        /// </summary>
        protected override void OnStart(string[] args)
        {
            // Declared dynamic because the object is late-bound COM created from a ProgID.
            dynamic objApp = null;
            try
            {
                //verifico se è in corso un aggiornamento
                objApp = Microsoft.VisualBasic.Interaction.CreateObject("FWUO_UPDATECHECK.CLSFW_UPDATECHECK");
                // When an update is in progress, the service stops itself straight away and skips
                // configuration and timer setup.
                if (objApp.isUpdating())
                {
                    objApp = null;
                    writeErrorLog("Attenzione: servizio Service Bus non avviato, aggiornamento in corso");
                    Stop();
                    return;
                }
                objApp = null;
            }
            catch (Exception)
            {
                //non fare nulla
            }
            finally
            {
                objApp = null;
            }

            // Any exception from here on is only logged, and the service stays started; if it
            // happens before the timer is created, nothing ever runs.
            try
            {
                // Must come before SyncLast, because SyncLast reads the intervalloRealtime value
                // that this call parses.
                LoadCoustomProperty();

                // Moves the first interval run one interval after start-up instead of the first
                // tick.
                SyncLast();

                //-inizializzazione del servizio
                this.timer = new System.Timers.Timer();
                //--ogni minuto controllo se ci sono attività da eseguire
                timer.Interval = 60000;
                // Enabling before attaching the handler causes no lost call, because Elapsed is
                // first raised only after the 60-second interval.
                this.timer.Enabled = true;
                this.timer.Elapsed +=
                        new System.Timers.ElapsedEventHandler(OnTimer);
                writeLog("SolraDex SBService Avviato");
            }
            catch (Exception osEx)
            {
                writeErrorLog("Errore in avvio SBService: " + osEx.Message);
            }

        }

        /// <summary>
        /// Interruzione del servizio
        /// </summary>
        protected override void OnStop()
        {
            //blocca nuove attivazioni del timer stesso
            if (this.timer != null) this.timer.Enabled = false;

            //se attualmente c'è un'elaborazione in corso attendo che finisce prima di aver stoppato la logica del servizio
            if (inElaborazione)
            {
                writeLog("In attesa che il servizio termini il lavoro");
                // pause was reset when the running tick began and is set in that tick's finally
                // block, so this returns once the tick ends.
                pause.WaitOne();
            }

            //termina effettivamente il servizio bloccando l'esecuzione della logica
            writeLog("Servizio interrotto");
        }


        /// <summary>
        /// Attivazione ciclo temporizzazione
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="args"></param>
        public void OnTimer(object sender, ElapsedEventArgs args)
        {
            //se non ci sono conflitti elaboro le richieste pendenti
            if (!inElaborazione)
            {
                // Taken once so that every comparison in this tick uses the same instant.
                DateTime now = DateTime.Now;

                try
                {
                    //setto copertura da arresto non concordato
                    pause.Reset();
                    // Set after the reset, so that if OnStop sees true, the event is already
                    // non-signalled and the wait really blocks.
                    inElaborazione = true;

                    // Disabled mode, and any sbMode value outside 0–2, matches no case, so the
                    // tick only toggles the flag and the event.
                    switch (indTipoRealtime)
                    {
                        // Example: timeReal 07:30, last run yesterday. A tick at 07:29 today is
                        // skipped, and the tick at 07:30 runs and records today.
                        case tsTipoTemporizzazione.tsOneTime:
                            // verifico se essere in esecuzione la modalità notifica singola realtime con programmazione temporale
                            if (now.Date > lastExecRealOneTime.Date && now.TimeOfDay >= timeReal)
                            {
                                //load configurazioni Db
                                loadDbSettings();
                                //elabora real
                                elaboraRealTime();
                                // Reached only if the load and the processing did not throw, so a
                                // failed attempt is retried on the next minute's tick.
                                lastExecRealOneTime = now;

                                // Written to the config file under sbLastExec, which startup
                                // reads.
                                SetConfig.UpdateLastExec("sbLastExec", lastExecRealOneTime.ToString(), configfile);
                            }
                            else
                            {
                                // si è in condizione di notifica realtime con singola programmazione temporale, ma non è l'ora/il giorno di esecuzione...non fare nulla
                                writeLog(" ..verifica Singola, prossima esecuzione: " + lastExecRealOneTime.AddDays(1).Date + "-" + timeReal.ToString());
                            }
                            break;
                        // Seconds are ignored. With a due time of 10:20:40, a tick at 10:20:05
                        // already runs, because hour and minute match.
                        case tsTipoTemporizzazione.tsIntervallo:
                            //la modalità di notifica realtime è basata sull'intervallo di esecuzione....quindi
                            if (now.Date > lastExecRealAllTime.Date || now.Date == lastExecRealAllTime.Date && (now.Hour > lastExecRealAllTime.Hour || now.Hour == lastExecRealAllTime.Hour && now.Minute >= lastExecRealAllTime.Minute))
                            {
                                //load configurazioni Db
                                loadDbSettings();
                                //setLastExec
                                lastExecRealAllTime = now.AddMinutes(intervalloRealtime);
                                //elabora real
                                elaboraRealTime();
                            }
                            else
                            {
                                // si è in condizione di notifica realtime con intervallo temporale, ma non è l'ora/il giorno di esecuzione...non fare nulla
                                writeLog(" ..verifica Singola, prossima esecuzione " + lastExecRealAllTime.Hour + ":" + lastExecRealAllTime.Minute);
                            }
                            break;
                    }
                }
                catch (Exception osEx)
                {
                    // Logged only; finally still clears the flag and sets the event, so later
                    // ticks and a stop are not blocked.
                    writeErrorLog("Attenzione si sono verificati degli errori  :" + osEx.Message);
                }
                finally
                {
                    //setto elaborazione terminata
                    inElaborazione = false;

                    //libero dalla copertura da arresto non concordato
                    pause.Set();
                }
            }
            else
            {
                //verifico se essere in esecuzione la modalità notifica singola realtime con programmazione temporale
                if (indTipoRealtime != tsTipoTemporizzazione.tsDisabilitata)
                {
                    // A tick that arrives while a run is still going is dropped, not queued.
                    writeLog(" ..verifica Singola, precedente elaborazione in esecuzione ");
                }
            }
        }

        //*--------------------------------------------------------*
        //*                                                         *
        //*       funzione generica richieste pendenti              *
        //*                                                         *
        //*---------------------------------------------------------*
        private BRINOVO.CLSIE_NUCLEO InitializeBoNucleo(string NomeServer, string UserIdDB, string PasswordDB, string NomeDB, string GruppoUtenti, string UtenteCorrente, string CodiceDitta, string PasswordUtenteCorrente)
        {
            // Sets each value through the ref setters and then calls Inizializza(true). Returns
            // null both when that returns false and when anything throws. The result is also kept
            // in the Pcls_NucleoGE field.
            try
            {
                Pcls_NucleoGE = new BRINOVO.CLSIE_NUCLEO();
                // The setters take ref arguments, so they receive this method's parameter copies
                // and cannot change the caller's variables.
                Pcls_NucleoGE.set_NomeServer(ref NomeServer);
                Pcls_NucleoGE.set_UserIdDB(ref UserIdDB);
                Pcls_NucleoGE.set_PasswordDB(ref PasswordDB);
                Pcls_NucleoGE.set_NomeDB(ref NomeDB);
                Pcls_NucleoGE.set_GruppoUtenti(ref GruppoUtenti);
                Pcls_NucleoGE.set_UtenteCorrente(ref UtenteCorrente);
                Pcls_NucleoGE.set_CodiceDitta(ref CodiceDitta);
                Pcls_NucleoGE.set_PwdUtente(ref PasswordUtenteCorrente);
                if (!Pcls_NucleoGE.Inizializza(true))
                {
                    return null;
                }
                return Pcls_NucleoGE;
            }
            catch (Exception osEx)
            {
                writeErrorLog("InitializeBoNucleo: " + osEx.Message);
                return null;
            }
        }

        //-aggiona  le configurazioni db
        private void loadDbSettings()
        {
            // Counts the entries in the connectionStrings section of the config file.
            int cstrings = SetConfig.ChildNumber("connectionStrings", configfile);
            if (cstrings <= 0)
            {
                writeErrorLog("Il Servizio JalvotroMonitorEventService non possiede alcuna configurazione riguardante la sezione database, potrebbe non essere configurato correttamente");
                // Stop is queued, not called directly. OnStop would wait on pause, which is set
                // only when this tick finishes. With a count of zero, the loop below adds nothing,
                // so this tick processes no database.
                if (CanStop) ThreadPool.QueueUserWorkItem(_ => Stop());
            }
            //-recero i connectionStrings in elenco
            connectionStrings.Clear();
            for (int i = 0; i < cstrings; i++)
            {
                // Entries are looked up by the names ConnectionString0 through
                // ConnectionString(count−1).
                string cstr = ConfigurationManager.ConnectionStrings["ConnectionString" + i.ToString()].ToString();                
                connectionStrings.Add(cstr);
            }
        }

        /// <summary>
        /// For each connection string: opens SQL Server with the converted string and reads the
        /// credentials by position. It then selects the distinct (company, action) pairs that still
        /// have queued requests and runs every pending session for each pair.
        /// </summary>
        private void elaboraRealTime()
        {
            foreach (string conn in connectionStrings)
            {
                // Kept in its original ADO-style form, because the credentials are read from it by
                // position below.
                string[] split = conn.Split(new Char[] { ';' });

                int numElab = 0;
                BRINOVO.CLSIE_NUCLEO Pcls_NucleoGE = null;
                System.Data.SqlClient.SqlConnection sqlConn = null;

                try
                {
                    string conString = BuildFromADODBConnection(conn);

                    sqlConn = new System.Data.SqlClient.SqlConnection(conString);
                    sqlConn.Open();
                    int idditta = -1;
                    // Positional layout. Item 2 is key=user and item 3 is Pwd= plus the password,
                    // which is why Substring(4) is used. Item 4 is key=login user, and item 5 is
                    // PwdJalvotro= plus the login password.
                    string usrid = split[2].Split(new Char[] { '=' })[1];
                    // If decryption gives an empty string, the raw text is used, so plain-text
                    // passwords work too; "Pwd=abc" gives "abc".
                    string password = crypt.DecryptData(split[3].Substring(4));
                    password = password != "" ? password : split[3].Substring(4);
                    string usrloginid = split[4].Split(new Char[] { '=' })[1];
                    // 12 is the length of the "PwdJalvotro=" prefix; the same empty-result
                    // fallback applies.
                    string passworduserlogin = crypt.DecryptData(split[5].Substring(12));
                    passworduserlogin = passworduserlogin != "" ? passworduserlogin : split[5].Substring(12);

                    //*** seleziona tutte le ditte rilevanti ancora non elaborate in ordine di ditta
                    System.Data.SqlClient.SqlCommand command = new System.Data.SqlClient.SqlCommand("SELECT DISTINCT SB04_DITTA_CG18, SB01_ID FROM SB04_CODAREQUEST " +
                                                                                                     "  INNER JOIN SB01_AZIONI ON SB04_IDAZIONE_SB01 = SB01_ID "  +
                                                                                                     "  INNER JOIN SB06_AZIONICONF ON SB06_ID_SB01 = SB01_ID " +
                                                                                                     "                           AND SB06_SERVICE = 1 " + 
                                                                                                     "  WHERE SB04_STATE = 5 ",sqlConn);
                    // Rows have state 5 in the request queue and an action whose configuration is
                    // marked for the service (SB06_SERVICE = 1). Column 0 is the company and
                    // column 1 is the action id.
                    System.Data.SqlClient.SqlDataReader reader = command.ExecuteReader();
                    while (reader.Read())
                    {
                        // A new object is built only when the company changes from the previous
                        // row. Rows (1,10),(1,11),(2,10) give two initialisations.
                        if (idditta != reader.GetInt32(0))
                        {
                            Pcls_NucleoGE = null;
                            idditta = reader.GetInt32(0);
                            // Server and database come from the open connection, the user group is
                            // empty, and the company code is passed as text.
                            Pcls_NucleoGE = InitializeBoNucleo(sqlConn.DataSource, usrid, password, sqlConn.Database, "", usrloginid, idditta.ToString(), passworduserlogin);
                        }

                        if (Pcls_NucleoGE != null)
                        {
                            dynamic serviceBus = Pcls_NucleoGE.ServiceBus;
                            if (serviceBus != null)
                            {
                                // Loads the pending requests for this row's action id; the loop
                                // then takes sessions until EOFPendingSession reports the end.
                                int pend = serviceBus.LoadPendingRequests(reader.GetInt32(1));
                                dynamic objpend;
                                while (!serviceBus.EOFPendingSession())
                                {
                                    objpend = serviceBus.GetNextPendingSession();
                                    // A session that reports an error is logged and the loop goes
                                    // on. numElab counts it anyway, so the total includes failed
                                    // sessions.
                                    objpend.executeServiceDeferred();
                                    //se il parse è andato male esplodo
                                    if (objpend.ErrorDescription != "")
                                    {
                                        this.writeErrorLog(objpend.ErrorDescription);
                                    }
                                    objpend = null;
                                    numElab ++;
                                } 
                            }
                            else
                            {
                                writeErrorLog("ServiceBus non instanziato");
                            }

                        }
                        else
                        {
                            writeErrorLog("BoNucleo non inizializzato");
                        }                       
                    }
                    Pcls_NucleoGE = null;
                    reader.Close();
                    command.Dispose(); 
                }
                catch (Exception osEx)
                {
                    // An error stops work on this database only; the outer loop continues with the
                    // next connection string.
                    writeErrorLog("elaboraRealTime: " + osEx.Message);
                }
                finally
                {
                    if (sqlConn != null) sqlConn.Dispose();
                    // Logged even after an exception, with the sessions completed before it.
                    writeLog("Richieste processate: " + numElab.ToString());
                }
            }
        }

        //***---------------------------------------------------------
        private string BuildFromADODBConnection(string connstring)
        {
            // Sorted, so the keys come out in order. Add throws on a repeated key, such as two uid
            // parts, and the caller's catch handles it.
            SortedDictionary<string, string> Props = new SortedDictionary<string, string>();
            string[] split = connstring.Split(new Char[] { ';' });
            // Example: "Data Source=srv;uid=sa;Pwd=xyz;Initial Catalog=db" becomes "Data
            // Source=srv;Initial Catalog=db;password=xyz;User ID=sa;".
            foreach (string s in split)
            {
                string[] split2 = s.Split("=".ToCharArray());
                //supporto alla DPAPI
                if (s.IndexOf("Pwd=") > -1)
                {
                    string pass = crypt.DecryptData(s.Substring(4));
                    pass = pass != "" ? pass : s.Substring(4);
                    Props.Add("password", pass);
                }
                else if (split2.Length == 2)
                {
                    if (String.Equals("Data Source", split2[0], StringComparison.InvariantCultureIgnoreCase))
                        Props.Add("Data Source", split2[1]);
                    else if (String.Equals("uid", split2[0], StringComparison.CurrentCultureIgnoreCase))
                        Props.Add("User ID", split2[1]);
                    else if (String.Equals("Initial Catalog", split2[0], StringComparison.CurrentCultureIgnoreCase))
                        Props.Add("Initial Catalog", split2[1]);
                }
            }
            var returnconnstr = new StringBuilder();
            foreach (var key in Props)
                returnconnstr.AppendFormat("{0}={1};", key.Key, key.Value);

            return returnconnstr.ToString();
        }

        /// <summary>
        /// ottiene il nome del file di log su cui loggare.
        /// N.B.: il nome è "LogSB_aaaammgg.txt"
        /// </summary>
        private string LogFileName
        {
            // Yields a new file each day named LogSB_ plus yyyyMMdd. If building the path throws,
            // for example on invalid path characters, a fixed fallback file is used.
            get
            {
                string LogPath = "";
                try
                {
                    if (String.IsNullOrEmpty(pathFileLog))
                        LogPath = basepath;
                    else
                        LogPath = pathFileLog;

                    return System.IO.Path.Combine(LogPath, "LogSB_" + DateTime.Now.Date.ToString("yyyyMMdd") + ".txt");
                }
                catch (System.Exception)
                {
                    return @"c:\servicebus.txt";
                }
            }
        }

        /// <summary>
        /// log errori
        /// </summary>
        /// <param name="strMessage"></param>
        public void writeErrorLog(string strMessage)
        {
            // Debug.WriteLine writes only in builds with DEBUG defined; the file write is what
            // stays in release builds.
            Debug.WriteLine(string.Format("{0} : {1}", DateTime.Now, strMessage));
            writeTxtFile("ERRORE | " + strMessage, LogFileName);
        }

        /// <summary>
        /// log informativo
        /// </summary>
        /// <param name="strMessage"></param>
        public void writeLog(string strMessage)
        {
            Debug.WriteLine(string.Format("{0} : {1}", DateTime.Now, strMessage));
            writeTxtFile(strMessage, LogFileName);

        }

        /// <summary>
        /// Opens the file for each message in append mode with FileShare.None. Errors are not
        /// caught here and go back to the caller.
        /// </summary>
        private void writeTxtFile(String strMessage, String strLogFile)
        {
            FileStream LogFileStream = new FileStream(strLogFile, FileMode.Append, FileAccess.Write, FileShare.None);
            StreamWriter LogFileWriter = new StreamWriter(LogFileStream);
            // scrive con la data passata nel messaggio
            LogFileWriter.WriteLine("{0} - {1}", DateTime.Now.ToString("g", MCulture), strMessage);
            LogFileWriter.Close();
            LogFileStream.Close();
        }

        /// <summary>
        /// With an interval of 0 the value stays DateTime.MinValue, so the first due tick runs at
        /// once. Interval 15 with start at 9:00 gives a first run at 9:15.
        /// </summary>
        private void SyncLast()
        {
                if (intervalloRealtime != 0)
                    lastExecRealAllTime = DateTime.Now.AddMinutes(intervalloRealtime);
        }

        //-
        private void LoadCoustomProperty()
        {
            // A missing config file is first created with the fixed scheduler section, so there is
            // something to read.
            if (!File.Exists(configfile))
            {
                //creo il file di configurazione ex novo con la sezione fissa dello scheduler
                SetConfig.CreateAppConfig(configfile);
            }
            // A read or parse failure leaves fields set before the error unchanged and the rest at
            // their defaults, for example mode disabled.
            try
            {
                //-apertura ed elaborazione distribuita
                loadAppSettings();
            }
            catch (Exception)
            {
                writeErrorLog("Attenzione sono stati riscontrati errori nella lettura del file di configurazione " + configfile);
            }
        }
        //-aggiona le appsettings
        private void loadAppSettings()
        {
            // Checks for appSettings entries in the file itself; the values are then read through
            // ConfigurationManager.
            int appsettings = SetConfig.ChildNumber("appSettings", configfile);
            System.Collections.Specialized.NameValueCollection settings = new System.Collections.Specialized.NameValueCollection();
            settings = ConfigurationManager.AppSettings;
            if (appsettings > 0)
            {
                //tipologia di temporizzazione: realtime
                try
                {
                  // A missing or non-numeric sbMode gives disabled mode. Any parsed integer is
                  // cast to the enum without a range check.
                  indTipoRealtime = (tsTipoTemporizzazione)Int16.Parse(settings.GetValues("sbMode")[0]);
                }
                catch (Exception)
                {
                     indTipoRealtime = tsTipoTemporizzazione.tsDisabilitata;
                }
     
                //percorso del file di log
                this.pathFileLog = settings.GetValues("fileLogName")[0];

                if (indTipoRealtime == tsTipoTemporizzazione.tsIntervallo)
                {
                    //intervallo su notifica realtime
                    intervalloRealtime = double.Parse(settings.GetValues("sbTimer")[0]);
                    this.writeLog("Inizializzazione servizio - tipo: notifica singola intervallo: " + intervalloRealtime + "Min");
                }
                else if (indTipoRealtime == tsTipoTemporizzazione.tsOneTime)
                {
                    lastExTimeHourMin = settings.GetValues("sbTimer")[0].Split(new Char[] { ':' });
                    // "07:30" gives a TimeSpan of 7 hours 30 minutes; seconds are always 0.
                    this.timeReal = new TimeSpan(int.Parse(lastExTimeHourMin[0]), int.Parse(lastExTimeHourMin[1]), 0);
                    // Parsed with the current culture, which matches the default ToString used
                    // when OnTimer writes the value back.
                    this.lastExecRealOneTime = DateTime.Parse(settings.GetValues("sbLastExec")[0]);
                    this.writeLog("Inizializzazione servizio - tipo: notifica singola ore: " + this.lastExecRealOneTime + " - " + lastExTimeHourMin[0] + ":" + lastExTimeHourMin[1]);
                }
            }
            else
            {
                // Without any appSettings entries, no schedule is loaded, so every tick does
                // nothing.
                this.indTipoRealtime = tsTipoTemporizzazione.tsDisabilitata;
                this.writeLog("Il Servizio JalvotroMonitorEventService non possiede alcuna configurazione riguardante la sezione di temporizzazione, potrebbe non essere configurato correttamente");
            }
        }

    }
}
