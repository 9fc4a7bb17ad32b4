/*
 * Holds the state of one web user session and moves it to and from JSON with fastJSON. A session
 * is built in one of three ways: empty with a new token, from the client's session string
 * (optionally enriched from an embedded XML session and a TP start command), or restored from JSON
 * through FromJSon/Update, which both go through FillFromJSON. ToJSon serializes the public
 * properties back. fastJSON.JSON.Parameters is static, so the options set in ToJSon, Update and
 * FromJSon are shared with every other fastJSON call in the process.
 */
using System;
using System.Collections.Generic;
using System.Xml;

namespace EsbServiceCore
{
    /// <summary>
    /// Classe relativa ad un oggetto CSession utilizzato da SessionManager per tenere traccia delle sessioni di utenti connessi in modalità WEB.
    /// L'oggetto in questione viene serializzato in JSON e passato come secondo parametro di tutte le funzioni Esb
    /// </summary>
    [Serializable]
    public class CSession
    {
        private string _sessionData;
        private string _sessionToken;
        private string _user;
        private string _userIdTp;
        private string _db;
        private string _dbServer;
        private string _connectionstring;
        private string _idaziendaTP;
        private string _idaziendaAlyante;
        private string _ragsocaziendaAlyante;
        private bool _legacyActive;
        private bool _vnextActive;
        private bool _hybridActive;
        private DateTime _sessionStartTime;
        private string _languageKeybId;
        private string _cultureInfo;
        private string _xmlTpSession;
        private ESessionStatus _stato;
        private string _pipeId;
        private bool _pipeready;
        private string _procId;
        private string _tpStartCmd;
        private string _tpSession;
        private string _tpWorkarea;
        private string _tpClient;

        /// <summary>
        /// Gives each new session a random GUID token, a UTC start time and the Active state. The
        /// string constructor chains here, so it inherits these three values.
        /// </summary>
        public CSession()
        {
            _sessionToken = Guid.NewGuid().ToString();
            _sessionStartTime = DateTime.UtcNow;
            _stato = ESessionStatus.Active;
        }
        /// <summary>
        /// Does not chain to the parameterless constructor, so token, start time and state all come
        /// from the JSON object rather than being freshly generated.
        /// </summary>
        private CSession(dynamic obj)
        {
            FillFromJSON(obj);
        }
        /// <summary>
        /// Costruttore che prende una stringa JSON da cui si costruisce l'oggetto CSession
        /// </summary>
        public CSession(string sessionData) : this()
        {
            // Errors anywhere in the outer try are logged and swallowed. Fields assigned before
            // the failing step keep their values and later ones stay at their defaults, so a
            // partly filled session can result.
            _sessionData = sessionData;
            try
            {
                dynamic jObj = fastJSON.JSON.ToDynamic(sessionData);
                this._user = jObj.user;
                // Set to empty so both IDs are empty rather than null when no XML session is
                // supplied or the XML lookups fail before reaching them.
                this._userIdTp = "";
                this._idaziendaTP = "";
                this._legacyActive = jObj.legacy;
                this._vnextActive = jObj.vnext;
                this._hybridActive = jObj.hybrid;
                this._languageKeybId = jObj.keybid;
                this._xmlTpSession = jObj.xmltpsession;
                // When an XML session is present, its login overrides the user read from JSON just
                // above.
                if (!string.IsNullOrEmpty(_xmlTpSession))
                {
                    try
                    {
                        // Nodes are read in order, and a missing node makes InnerText throw. That
                        // failure is caught here, so values read before it are kept and the JSON
                        // user survives only if the XML could not be loaded at all.
                        XmlDocument xmldoc = new XmlDocument();
                        xmldoc.LoadXml(_xmlTpSession);
                        this._user = xmldoc.DocumentElement.SelectSingleNode("/sessione/utente/login").InnerText;
                        this._userIdTp = xmldoc.DocumentElement.SelectSingleNode("/sessione/utente/id").InnerText;
                        this._tpClient = xmldoc.DocumentElement.SelectSingleNode("/sessione/client/remote_ip").InnerText;
                        this._idaziendaTP = xmldoc.DocumentElement.SelectSingleNode("/sessione/azienda/id_azienda").InnerText;
                        this._cultureInfo = xmldoc.DocumentElement.SelectSingleNode("/sessione/preferenze/lang").InnerText;
                    }
                    catch (Exception ex)
                    {
                        HostLog.Error("Converting XMLSession error: ", ex);
                    }
                }
                // The database and server are parsed from the start command, so a null or
                // malformed command throws into the outer catch and leaves tpSess, tpWrk, pipeid,
                // pipeready and procid unset.
                this._tpStartCmd = jObj.tpCmd;
                this._db = GetDbNameFromTpCommand(_tpStartCmd);
                this._dbServer = GetServerNameFromTpCommand(_tpStartCmd);
                this._tpSession = jObj.tpSess;
                this._tpWorkarea = jObj.tpWrk;
                this._pipeId = jObj.pipeid;
                this._pipeready = jObj.pipeready;
                this._procId = jObj.procid;
            }
            catch (Exception ex)
            {
                HostLog.Error("Session Manager create CSession error: ", ex);
            }
        }
        /// <summary>
        /// Takes the text that starts three characters after the first "-d", which skips the switch
        /// and one separator, drops every double quote and cuts at the first space. Example: tp.exe
        /// -s "SRV" -d "DB1" -x gives "DB1" -x, then DB1 -x, then DB1.
        /// </summary>
        private string GetDbNameFromTpCommand(string _tpStartCmd)
        {
            string db = _tpStartCmd.Substring(_tpStartCmd.IndexOf("-d") + 3);
            db = db.Replace("\"", string.Empty);
            if (db.Contains(" ")) db = db.Remove(db.IndexOf(' '));
            return db;
        }
        /// <summary>
        /// Takes the text three characters after the first "-s", drops quotes and cuts at the next
        /// "-d", so "-d" must follow "-s" or Remove gets -1 and throws. With tp.exe -s "SRV" -d
        /// "DB1" the result is "SRV " with its trailing space kept.
        /// </summary>
        private string GetServerNameFromTpCommand(string _tpStartCmd)
        {
            string ser = _tpStartCmd.Substring(_tpStartCmd.IndexOf("-s") + 3);
            ser = ser.Replace("\"", string.Empty);
            ser = ser.Remove(ser.IndexOf("-d"));
            return ser;
        }
        #region Enum
        /// <summary>
        /// Unknow is 0 and therefore the default value of the enum.
        /// </summary>
        public enum ESessionStatus
        {
            Unknow = 0,
            Active = 1,
            Disconnected = 2,
            Persisted = 3
        }
        #endregion
        #region Properties
        public string CultureInfo
        {
            get { return _cultureInfo; }
            set { _cultureInfo = value; }
        }
        public string KeybCode
        {
            get { return _languageKeybId; }
            set { _languageKeybId = value; }
        }
        public DateTime SessionStartTime
        {
            get { return _sessionStartTime; }
            private set { _sessionStartTime = value; }
        }
        public bool VNextActive
        {
            get { return this._vnextActive; }
            set { this._vnextActive = value; }
        }
        public bool LegacyActive
        {
            get { return this._legacyActive; }
            set { this._legacyActive = value; }
        }
        public bool HybridActive
        {
            get { return this._hybridActive; }
            set { this._hybridActive = value; }
        }
        public string IdAziendaTP
        {
            get { return this._idaziendaTP; }
            set { this._idaziendaTP = value; }
        }
        public string IdAziendaAlyante
        {
            get { return this._idaziendaAlyante; }
            set { this._idaziendaAlyante = value; }
        }
        public string RagSocAziendaAlyante
        {
            get { return this._ragsocaziendaAlyante; }
            set { this._ragsocaziendaAlyante = value; }
        }
        /// <summary>
        /// Utente TP connesso a questa sessione
        /// </summary>
        public string User
        {
            get { return _user; }
            set { _user = value; }
        }
        /// <summary>
        /// ID Utente TP connesso a questa sessione
        /// </summary>
        public string UserIdTP
        {
            get { return _userIdTp; }
            private set { _userIdTp = value; }
        }
        /// <summary>
        /// Token di sessione con il quale l'utente WEB verrà identificato all'interno del sistema.
        /// </summary>
        public string Token
        {
            get { return _sessionToken; }
            private set { _sessionToken = value; }
        }
        /// <summary>
        /// Server di database al quale l'utente web è collegato
        /// </summary>
        public string DbServer
        {
            get { return _dbServer; }
            set { _dbServer = value; }
        }
        /// <summary>
        /// Database al quale l'utente web è collegato
        /// </summary>
        public string Db
        {
            get { return _db; }
            set { _db = value; }
        }

        public string ConnectionString
        {
            get { return _connectionstring; }
            set { _connectionstring = value; }
        }
        /// <summary>
        /// XmlTpSession contenente le informazioni di sessione inviate da TP
        /// </summary>
        public string XmlTpSession
        {
            get { return _xmlTpSession; }
            set { _xmlTpSession = value; }
        }
        /// <summary>
        /// Stato della sessione
        /// </summary>
        public ESessionStatus Stato
        {
            get { return _stato; }
            set { _stato = value; }
        }
        /// <summary>
        /// Pipe id con la quale la funzione Pipe identifica questa sessione
        /// </summary>
        public string PipeId
        {
            get { return _pipeId; }
            set { _pipeId = value; }
        }
        /// <summary>
        /// Pipe ready booleano TRUE quando la pipe è pronta ed inizializzata
        /// </summary>
        public bool PipeReady
        {
            get { return _pipeready; }
            set { _pipeready = value; }
        }
        /// <summary>
        /// Procid del processo di TP associato a questa sessione
        /// </summary>
        public string ProcId
        {
            get { return _procId; }
            set { _procId = value; }
        }
        /// <summary>
        /// TpStartCmd comando di tp per avviare il processo per questa sessione
        /// </summary>
        public string TpStartCmd
        {
            get { return _tpStartCmd; }
            set { _tpStartCmd = value; }
        }
        /// <summary>
        /// TpSession ID della sessione di TaskPerformer associata a quest'oggetto
        /// </summary>
        public string TpSession
        {
            get { return _tpSession; }
            set { _tpSession = value; }
        }
        /// <summary>
        /// TpWorkArea ID dell'area di lavoro di TaskPerformer associata a quest'oggetto
        /// </summary>
        public string TpWorkarea
        {
            get { return _tpWorkarea; }
            set { _tpWorkarea = value; }
        }
        /// <summary>
        /// TpClient ID del client di TaskPerformer associato a quest'oggetto
        /// </summary>
        public string TpClient
        {
            get { return _tpClient; }
            set { _tpClient = value; }
        }
        #endregion

        /// <summary>
        /// Copies every field from a dynamic object using all-lowercase keys. Any conversion error
        /// propagates to the caller, which logs it, so fields after the failing key keep their
        /// previous values.
        /// </summary>
        private void FillFromJSON(dynamic obj)
        {
            _sessionToken = obj.token;
            _user = obj.user;
            _userIdTp = obj.useridtp;
            _db = obj.db;
            _dbServer = obj.dbserver;
            _connectionstring = obj.connectionstring;
            _idaziendaTP = obj.idaziendatp;
            _legacyActive = obj.legacyactive;
            _hybridActive = obj.hybridactive;
            _idaziendaAlyante = obj.idaziendaalyante;
            _ragsocaziendaAlyante = obj.ragsocaziendaalyante;
            _vnextActive = obj.vnextactive;
            // The start time arrives as text and is parsed with DateTime.Parse, so its
            // interpretation follows the parsing rules of the current culture.
            _sessionStartTime = DateTime.Parse(obj.sessionstarttime);
            _languageKeybId = obj.keybcode;
            _cultureInfo = obj.cultureinfo;
            _xmlTpSession = obj.xmltpsession;
            // The state is read as a number and cast, matching ToJSon writing enums by value
            // (Active as 1). An out-of-range number still casts without error.
            _stato = (ESessionStatus)obj.stato;
            _pipeId = obj.pipeid;
            _pipeready = obj.pipeready;
            _procId = obj.procid;
            _tpSession = obj.tpsession;
            _tpStartCmd = obj.tpstartcmd;
            _tpWorkarea = obj.tpworkarea;
            _tpClient = obj.tpclient;
        }

        /// <summary>
        /// Refreshes an existing instance in place, so the object stays the same while its fields
        /// take the JSON values. The raw string is stored before parsing, so it is replaced even
        /// when parsing fails.
        /// </summary>
        public void Update(string sessionData)
        {
            _sessionData = sessionData;
            try
            {
                // UseExtensions is turned off before parsing. Because this is the static fastJSON
                // setting, the change also applies to later calls elsewhere.
                fastJSON.JSON.Parameters.UseExtensions = false;
                dynamic obj = fastJSON.JSON.ToDynamic(sessionData);
                FillFromJSON(obj);
            }
            catch (Exception ex)
            {
                HostLog.Error("Session Manager update CSession error: ", ex);
            }
        }
        /// <summary>
        /// Returns a new session built entirely from the JSON, or null after logging if parsing or
        /// any field conversion fails, so callers must check for null.
        /// </summary>
        static public CSession FromJSon(string sessionData)
        {
            dynamic jObj;
            try
            {
                fastJSON.JSON.Parameters.UseExtensions = false;
                jObj = fastJSON.JSON.ToDynamic(sessionData);
                return new CSession(jObj);
            }
            catch (Exception ex)
            {
                HostLog.Error("Session Manager create CSession error: ", ex);
                return null;
            }
        }

        /// <summary>
        /// Sets global fastJSON options before serializing. These are read-only properties
        /// included, no type extensions, enums written as their numeric values and lower-camel
        /// names (CultureInfo becomes cultureInfo). They stay in force after the call returns.
        /// </summary>
        public string ToJSon()
        {
            fastJSON.JSON.Parameters.ShowReadOnlyProperties = true;
            fastJSON.JSON.Parameters.UseExtensions = false;
            fastJSON.JSON.Parameters.UseValuesOfEnums = true;
            fastJSON.JSON.Parameters.NamingConvention = fastJSON.NamingConvention.LowerCamel;
            string json = fastJSON.JSON.ToJSON(this);
            return (json);
        }

    }

}
