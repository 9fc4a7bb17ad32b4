using FWBO_RESOURCE;
using System;
using System.Data.SqlClient;
using System.Runtime.InteropServices;
using System.Text;

namespace Solradex.Alyante.Stats.Utils {
    [ComVisible(true)]
    [Guid("db82241b-817a-45be-93a2-4bf91064d745")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ProgId("Solradex.Alyante.Stats.Utils")]
    public class CLSFW_STATUTILS {
        /// <summary>
        /// Frequenza definita dalla costante (giorni)
        /// </summary>
        private const int _STATFREQUENCY = 7;

        /// <summary>
        /// Valore in secondi del timeout di invio.
        /// </summary>
        private const int _SENDTIMEOUT = 60;
        /// <summary>
        /// Numero massimo di record logizzati, al di sotto del quale non viene inviata la richiesta.
        /// </summary>
        private const int _MAXCHRONOLOGYRECORDCOUNT = 999;

        /// <summary>
        /// Numero di giorni
        /// </summary>
        [ComVisible(true)]
        public int STATFREQUENCY => _STATFREQUENCY;

        /// <summary>
        /// Timeout di esecuzione
        /// </summary>
        [ComVisible(true)]
        public int SENDTIMEOUT => _SENDTIMEOUT;

        [ComVisible(true)]
        public string ConnString { get; set; }
        private SqlConnection _conn;
        public static CLSFW_PUBLICENUM.EnumFixedPath EnumFixedPath_ROOT { get; private set; }

        /// <summary>
		/// Metodo che apre e restituisce l'oggetto connessione.
		/// </summary>
		private SqlConnection Conn() {
            // The connection is opened once and reused by every later query on this instance.
            if (_conn == null) {
                // An empty ConnString gives null here, and the SqlCommand then has no connection
                // to run on.
                if (ConnString == "") { return null; }
                _conn = new SqlConnection(ConnString);
                _conn.Open();
            }
            return _conn;
        }

        /// <summary>
		/// Metodo che indica se l'invio delle statistiche è attivo.
		/// </summary>
		private bool StatsActive() {
            // The WHERE clause already requires FW95_VALORE = '1', so finding any row is enough to
            // mean active; no row gives false.
            using (SqlCommand cmd = new SqlCommand(" SELECT * FROM FW95_SETTINGS WHERE FW95_CODICE = 'STAT_ON' AND FW95_VALORE = '1' ", Conn())) {
                using (SqlDataReader Reader = cmd.ExecuteReader()) {
                    if (Reader != null && Reader.Read()) { return Reader.GetString(Reader.GetOrdinal("FW95_VALORE")) == "1"; }
                    return false;
                }
            }
        }

        /// <summary>
		/// Metodo che restituisce la data dell'ultimo invio riuscito; restituisce DateTime.MinValue se non ha mai ricevuto esito
		/// positivo di invio.
		/// </summary>
		private DateTime GetLastSendDate() {
            // Only completed runs with a positive result and an end time count as the last send;
            // the newest FW6L_END wins.
            string sql = " SELECT TOP 1 * FROM FW6L_SENDSTATLOG WHERE FW6L_FLGCOMPLETED = 1 AND FW6L_INDRESULT = 1 AND NOT FW6L_END IS NULL ORDER BY FW6L_END DESC ";
            using (SqlCommand cmd = new SqlCommand(sql, Conn())) {
                using (SqlDataReader Reader = cmd.ExecuteReader()) {
                    if (Reader != null && Reader.Read()) { return Reader.GetDateTime(Reader.GetOrdinal("FW6L_END")); }
                    return DateTime.MinValue;
                }
            }
        }

        /// <summary>
		/// Metodo che restituisce il numero di righe nella tabellla di firma dei programmi.
		/// </summary>
		private int GetChronologyCount() {
            using (SqlCommand cmd = new SqlCommand(" SELECT COUNT(1) AS NUMRECORDS FROM FW5H_PROGRAMSTATS ", Conn())) {
                using (SqlDataReader Reader = cmd.ExecuteReader()) {
                    if (Reader != null && Reader.Read()) { return Reader.GetInt32(Reader.GetOrdinal("NUMRECORDS")); }
                    return 0;
                }
            }
        }

        /// <summary>
		/// Metodo che restituisce la Build del setup
		/// </summary>
		private static string GetBuild() {
            try {
                // "0000000000" is the build reported whenever the version file is missing or
                // cannot be read.
                string build = "0000000000";
                using (CLSFW_FILE file = new CLSFW_FILE()) {
                    file.InitializeFromFixedFolder(CLSFW_PUBLICENUM.EnumFixedPath.eFixedPath_ROOT, "VERSIONESETUP", @"FRAMEWORK\EXE", CLSFW_PUBLICENUM.EnumOpenFileMode.eOpen);
                    if (file.FileExists) {
                        IniFile ini = new IniFile(file.ServerAbsolutePath);
                        build = ini.Read("BuildSetup", "Setup");
                    } else {
                        build = "0000000000";
                    }
                }
                return build;
            } catch (Exception) {
                return "0000000000";
            }
        }

        /// <summary>
        /// Racchiude un argomento tra virgolette applicando l'escape dei caratteri speciali
        /// </summary>
        private static string QuoteArgument(string value) {
            if (value == null) { value = ""; }
            StringBuilder sb = new StringBuilder("\"");
            int backslashes = 0;
            // Backslashes are only counted here, because how many to emit depends on what follows
            // them: doubled before a quote or the closing quote, kept as they are before any other
            // character.
            foreach (char c in value) {
                if (c == '\\') { backslashes++; continue; }
                // A quote preceded by n backslashes becomes 2n+1 backslashes plus the quote, so
                // the receiving program reads n literal backslashes and a literal quote. For
                // example, a\"b becomes "a\\\"b".
                if (c == '"') { sb.Append('\\', backslashes * 2 + 1); }
                else { sb.Append('\\', backslashes); }
                backslashes = 0;
                sb.Append(c);
            }
            // Trailing backslashes are doubled so they do not escape the closing quote. For
            // example, C:\dir\ becomes "C:\dir\\".
            sb.Append('\\', backslashes * 2);
            sb.Append('"');
            return sb.ToString();
        }


        /// <summary>
        /// Metodo che lancia il programma di invio con la CommandLine per inviare le statistiche
        /// </summary>
        /// <param name="ConnectionString">stringa di connessione</param> 
        /// <param name="NomeProdotto">nome del prodotto</param> 
        /// <param name="Versione">versione del prodotto</param> 
        /// <param name="Build">build del prodotto</param> 
        /// <param name="installationPath">percorso di installazione</param> 
        private static bool LaunchCommandLineApp(string ConnectionString, string NomeProdotto, string Versione, string Build, string installationPath) {
            //Recupero la build
            Build = GetBuild();

            // No shell and no window: the sender runs in the background with its arguments passed
            // exactly as QuoteArgument builds them.
            System.Diagnostics.ProcessStartInfo StartInfo = new System.Diagnostics.ProcessStartInfo() {
                CreateNoWindow = true,
                UseShellExecute = false,
                FileName = System.IO.Path.Combine(installationPath, @"FRAMEWORK\NET", "Solradex.Alyante.Stats.Sender.exe"),
                WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden,
                Arguments = QuoteArgument(ConnectionString) + " " + QuoteArgument(NomeProdotto) + " " + QuoteArgument(Versione) + " " + QuoteArgument(Build)
            };

            try {
                // The process is started and not awaited; disposing only releases the handle and
                // leaves the sender running. True means the launch succeeded, not that the send
                // did.
                using (System.Diagnostics.Process exeProcess = System.Diagnostics.Process.Start(StartInfo)) {
                }
                return true;
            } catch {
                // Any start failure, such as a missing executable, is reported as false instead of
                // reaching the COM caller.
                return false;
            }
        }


        /// <summary>
        /// Applica la logica di invio sulla base di data ultima send e numero di programmi logizzati
        /// </summary>
        [ComVisible(true)]
        public bool CheckStatToSend() {
            if (!StatsActive()) { return false; }

            DateTime LastSend = GetLastSendDate();
            // se l'ultimo invio è odierno non faccio nulla
            if (LastSend.Date == DateTime.Now.Date) { return false; }
            // se è passata più di una settimana rispetto all'ultimo invio, invio
            if (DateTime.Now > LastSend.AddDays(_STATFREQUENCY)) { return true; }
            // se sono state loggate più di 999 chiamate a programma per passare alla fase d'invio
            return GetChronologyCount() > _MAXCHRONOLOGYRECORDCOUNT;
        }

        /// <summary>
        /// Metodo per l'invio
        /// </summary>
        /// <param name="ConnectionString">stringa di connessione per il SolradexMODELLO</param> 
        /// <param name="NomeProdotto">Nome del prodotto</param>
        /// <param name="Versione">Versione del prodotto</param>
        /// <param name="Build">Build del prodotto</param>
        /// <param name="installationPath">Percorso di installazione</param>
        public bool SendStats(string ConnectionString, string NomeProdotto, string Versione, string Build, string installationPath) {
            // The Build argument has no effect, since LaunchCommandLineApp replaces it with the
            // value from GetBuild.
            return LaunchCommandLineApp(ConnectionString, NomeProdotto, Versione, Build, installationPath);
        }
    }
}
