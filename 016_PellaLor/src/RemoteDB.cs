/*
 * Keeps two kinds of configuration: a list of RDP server entries that CRdpServerFactory reads from
 * and writes to a JSON file under the base path from GetNormalizeVbrPath, and the Settings object
 * that ToJson serializes. CRdpServerFactory fills its list in the constructor through Loaddati.
 * Callers can then add, clear or replace entries, and Save writes the whole list back. Both
 * loading and saving return true to signal failure. Settings stores several pairs as single
 * "first@second" strings, and unserialized properties such as RdpServerIp or TpdbServerPwd read
 * and rewrite one side of each pair through GetSplit and SetSplit.
 */
namespace PellaLor
{
	using System;
	using System.IO;

    using System.Windows.Forms;
    using System.Collections;
    using System.ComponentModel;
    using System.Linq;
    using System.ServiceProcess;
    using Newtonsoft.Json;
    using System.Collections.Generic;

    /// <summary>
    /// Wraps the in-memory list of RdpServerCfg entries: the constructor loads it from disk, edits
    /// stay in memory, and nothing reaches the file until Save is called.
    /// </summary>
    internal class CRdpServerFactory : IDisposable
    {

        /// <summary>
        /// Set after the first Dispose(bool) run, so repeated Dispose calls clear the list only
        /// once.
        /// </summary>
        private bool _disposed = false;

        /// <summary>
        /// Starts as an empty list, so the factory is usable when the file is missing or
        /// unreadable; loads replace this reference rather than filling it.
        /// </summary>
        List<RdpServerCfg> _lServerCfg = new List<RdpServerCfg>(10);

        // public

        public CRdpServerFactory()
        {
            // The return value is ignored here: with a missing or bad file the list stays empty
            // and construction still succeeds.
            Loaddati();
        }

        protected virtual void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                // Clearing the list is managed work, so it runs only when disposing is true.
                if (disposing)
                {
                    // free managed resources
                    try
                    {
                        _lServerCfg.Clear();
                    }
                    catch { }
                }
                // free native resources if there are any.
                _disposed = true;
            }
        }

        public void Dispose()
        {
            Dispose(true);

            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Returns false on success and true on failure, the same error flag that the Loaddati
        /// overloads return. Example: if the Dispatcher folder does not exist, the StreamWriter
        /// constructor throws and the method returns true without writing anything.
        /// </summary>
        public Boolean Save()
        {
            try
            {
                String pathname;
                String cfg;

                // Same path that Loaddati() reads, so a Save followed by a new factory round-trips
                // the list; the content is JSON despite the file extension.
                pathname = PellaLor.utilities.Common.GetNormalizeVbrPath() + "Dispatcher\\rdpservers.ini";
                cfg = JsonConvert.SerializeObject(_lServerCfg);

                // A StreamWriter opened on a path overwrites any existing file, so the file holds
                // only the current list.
                using (StreamWriter sw = new StreamWriter(pathname))
                {
                    sw.Write(cfg);
                }
                return false;
            }
            catch (Exception)
            {
                return true;
            }

        }


        /// <summary>
        /// Replaces the list from a JSON string instead of the file. A null or empty string returns
        /// true and leaves the current list as it is. Invalid JSON also returns true with the list
        /// unchanged, because the assignment only happens after deserialization returns.
        /// </summary>
        public Boolean Loaddati(String newcfg)
        {
            Boolean _error = true;
            // CFG
            try
            {

                if (!String.IsNullOrEmpty(newcfg))
                {
                    try
                    {
                        String json = newcfg;
                        _lServerCfg = JsonConvert.DeserializeObject<List<RdpServerCfg>>(json);
                        _error = false;
                    }
                    catch (Exception)
                    {
                        _error = true;
                    }
                }


            }
            catch
            {
            }

            return _error;

        }


        /// <summary>
        /// Reads the server list from the file. A missing file returns true and keeps the current
        /// list, and a read or parse failure also returns true.
        /// </summary>
        public Boolean Loaddati()
        {
            Boolean _error = true;
            // CFG
            try
            {
                String pathname = PellaLor.utilities.Common.GetNormalizeVbrPath() + "Dispatcher\\rdpservers.ini";

                if (File.Exists(pathname))
                {
                    try
                    {
                        using (StreamReader sr = new StreamReader(pathname))
                        {
                            String json = sr.ReadToEnd();
                            // A file holding only the JSON literal null deserializes to null, so
                            // the ?? keeps the list non-null for AddServer and RemoveAllServer.
                            _lServerCfg = JsonConvert.DeserializeObject<List<RdpServerCfg>>(json) ?? new List<RdpServerCfg>(10);
                            _error = false;
                        }
                    }
                    catch (Exception)
                    {
                        _error = true;
                    }
                }


            }
            catch
            {
            }

            return _error;

        }


        /// <summary>
        /// There is no duplicate check: adding the same entry twice stores it twice, and Save
        /// writes both.
        /// </summary>
        public void AddServer(RdpServerCfg newServer)
        {
            _lServerCfg.Add(newServer);
        }

        public void RemoveAllServer()
        {
            _lServerCfg.Clear();
        }



        /// <summary>
        /// Hands out the live list, not a copy, so changes the caller makes are what Save writes;
        /// the setter swaps the whole list reference.
        /// </summary>
        public List<RdpServerCfg> GetServersCfg
        {
            get { return _lServerCfg; }
            set { _lServerCfg = value; }
        }



    }




    /// <summary>
    /// With opt-in serialization, only the four JsonProperty members are written, under the
    /// lower-camel names given.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    class RdpServerCfg
    {
        private String _description;
        private String _ipserver;
        private Int32 _maxsession;
        private String _baseuri;


        [JsonProperty("description")]
        public String Description
        {
            get { return _description; }
            set { _description = value; }
        }

        [JsonProperty("ipServer")]
        public String IpServer
        {
            get { return _ipserver; }
            set { _ipserver = value; }
        }

        [JsonProperty("maxSession")]
        public Int32 MaxSession
        {
            get { return _maxsession; }
            set
            {
                // Negative values are ignored and the previous value stays; for example, new
                // RdpServerCfg(..., -3, ...) keeps the field at its default 0.
                if (value >= 0)
                    _maxsession = value;
            }
        }


        [JsonProperty("baseUri")]
        public String BaseUri
        {
            get { return _baseuri; }
            set { _baseuri = value; }
        }

        /// <summary>
        /// Json.NET uses this parameterless constructor when loading, so any property missing from
        /// the JSON keeps these values.
        /// </summary>
        public RdpServerCfg()
        {
            Description = "Server Locale";
            IpServer = "localhost";
            MaxSession = 0;
            BaseUri = "http://127.0.0.1:9090/";
        }

        public RdpServerCfg(String desc, String ip, Int32 maxsess, String baseuri)
        {
            Description = desc;
            IpServer = ip;
            MaxSession = maxsess;
            BaseUri = baseuri;
        }






    }



    /// <summary>
    /// Serialized with opt-in, so only members marked JsonProperty reach ToJson. Split properties
    /// such as RdpServerIp, WebServerPort or TpdbServerUser have no attribute and act only as views
    /// over their combined fields.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class Settings
	{
		string _versione = "";

        string _domain;

		string _licenza = "";


		// Configurazione dati ProxyGateway
		
		string _localIp = "127.0.0.1";
		UInt16 _localPort = 9991;
		string _serverIp = "";
		UInt16 _serverPort = 9990;
		string _serverId = "Poseydon_350";
		/// <summary>
		/// User and password kept as one "user@password" string, whose two sides RdpUser and RdpPwd
		/// read and rewrite.
		/// </summary>
		string _rdpPwd = "@";

		UInt16 _numSessions = 1;
		UInt16 _timeOutStartRdp = 5000;
		UInt16 _numStartPipe = 1;
		string _imgSavePath;
        string _enableCacheImage = "Proxy";
        string _srcWebUrl = "/www/rvb/rvb_main/getFile";
		bool _enableWebServer = true;
		/// <summary>
		/// Only the port side is set at first; the constructor fills the address side through
		/// WebServerIp.
		/// </summary>
		string _webServer = "@9090";
		bool _enableWebSocket = true;
		string _wsServer = "@";
		string _wssServer = "@";
		UInt16 _wsTimeSendEvent = 5;
		UInt16 _wsSendBufferSize = 8192;
		String _sslSubjectName = "acme.com";
        bool _enablePipeIpc = true;
		/// <summary>
		/// Address and port in "address@port" form; with this default, RdpServerIp reads
		/// "localhost" and RdpServerPort reads "3389".
		/// </summary>
		string _rdpServer = "localhost@3389";
		bool _disableTpGateway = false;

        string _tPdbServerIp = "127.0.0.1";
        UInt16 _tPdbServerPort = 5432;
        /// <summary>
        /// User and password in "user@password" form; this default gives user postgres and an empty
        /// password.
        /// </summary>
        string _tPdbServerUp = "postgres@";  
        string _tPdbServerDb = "dbportale";

        bool _enableLoadBalacing = true;

        string _uriHttpMasterTp = "http://127.0.0.1/www";
        bool _enableLegacy = true;
        // Solo Windows

        bool _startAsService = true;





        /// <summary>
        /// These are public fields, not properties, but the JsonProperty attribute still opts them
        /// into serialization.
        /// </summary>
        [JsonProperty("alias")]
        public Hashtable Alias = new Hashtable();

        // inidal LCID profiles (to be defined for every RDP Server the same configuration)
        [JsonProperty("languages")]
        public Dictionary<Int32, String> Languages = new Dictionary<Int32, String>();

        public Settings()
		{
            // ServerIp and WebServerIp both take the address returned by TraceRoute.GetTraceRoute.
            // When it is null, ServerIp becomes null, while the WebServerIp setter leaves "@9090"
            // unchanged, because concatenating null adds nothing.
            System.Net.IPAddress _ipAddr = PellaLor.TraceRoute.GetTraceRoute("google.com");
            ServerIp = (_ipAddr != null) ? _ipAddr.ToString(): null;  
            WebServerIp = (_ipAddr != null) ? _ipAddr.ToString() : null;

            _imgSavePath = PellaLor.utilities.Common.GetNormalizeVbrPath() + "cache";

            // When the user domain equals the machine name the account is local and "." is stored;
            // otherwise the machine's DNS domain is used. RdpUser puts this value before the user
            // name.
            _domain = (System.Environment.UserDomainName == System.Environment.MachineName) ? "." : System.Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties().DomainName;

            // default LCID profile
            Languages.Add(0, "{\"hkb\":\"00000410\",\"desc\":\"Italiano\",\"tid\":\"IT\",\"def\":true}");

        }
        /// <summary>
        /// Returns the part at pos of an "a@b" value, or "" when val is null or has too few parts.
        /// Example: "localhost@3389" with pos 1 gives "3389". In "a@b@c", pos 1 gives "b@c".
        /// </summary>
        string GetSplit(String val, Int16 pos)
        {
            String _val = "";
            try
            {
                // The catch covers both a null val and an index past the parts, so reading through
                // the split views never throws.
                _val = val.Split(new[] { '@' }, 2)[pos];
            }
            catch (Exception)
            {

            }
            return _val;

        }

        string SetSplit(String variable, String newval, Int16 pos)
        {
            String _val = "";
            try
            {
                if (pos == 0)
                    _val = newval + "@" + variable.Split(new[] { '@' }, 2)[1];
                else
                    _val = variable.Split('@')[0] + "@" + newval;

            }
            catch (Exception)
            {

            }
            return _val;
        }

        /// <summary>
        /// The output holds only JsonProperty members, so values set through the split views appear
        /// only inside their combined fields.
        /// </summary>
        public string ToJson()
        {
            return JsonConvert.SerializeObject(this);
        }


    
        // VBRunner conf
        [JsonProperty("Versione")]
        public string Versione
        {
            get { return _versione; }
            set { _versione = value; }
        }


        [JsonProperty("StartAsService")]
        public bool StartAsService
        {
            get { return _startAsService; }
            set { _startAsService = value; }
        }


        [JsonProperty("DisableGateway")]
        public bool DisableGateway
        {
            get { return _disableTpGateway; }
            set { _disableTpGateway = value; }
        }


        [JsonProperty("EnableLegacy")]
        public bool EnableLegacy
        {
            get { return _enableLegacy; }
            set { _enableLegacy = value; }
        }


        [JsonProperty("EnableLoadBalacing")]
        public bool EnableLoadBalacing
        {
            get { return _enableLoadBalacing; }
            set { _enableLoadBalacing = value; }
        }


        // TPdatabase


        [JsonProperty("TPDBServerUP")]
        public string TpdbServerUp
        {
            get { return _tPdbServerUp; }
            set { _tPdbServerUp = value; }
        }

        /// <summary>
        /// The user side must not contain '@', because reading splits at the first '@'. The
        /// password may contain '@', since a pos 0 rewrite keeps everything after the first one.
        /// </summary>
        public string TpdbServerUser
        {
            get { return GetSplit(_tPdbServerUp, 0); }
            set { _tPdbServerUp = SetSplit(_tPdbServerUp, value, 0); }
        }
        
        public string TpdbServerPwd
        {
            get { return GetSplit(_tPdbServerUp, 1); }
            set { _tPdbServerUp = SetSplit(_tPdbServerUp, value, 1); }
        }


        [JsonProperty("TPDBServerDB")]
        public string TpdbServerDb
        {
            get { return _tPdbServerDb; }
            set { _tPdbServerDb = value; }
        }


        [JsonProperty("TPDBServerPort")]
        public UInt16 TpdbServerPort
        {
            get { return _tPdbServerPort; }
            set { _tPdbServerPort = value; }
        }

        [JsonProperty("TPDBServerIP")]
        public string TpdbServerIp
        {
            get { return _tPdbServerIp; }
            set { _tPdbServerIp = value; }
        }

        [JsonProperty("UriHttpMasterTp")] // Configuration parameter list
        public string UriHttpMasterTp
        {
            get { return _uriHttpMasterTp; }
            set { 
                _uriHttpMasterTp = value;
                if (!EnableLoadBalacing)
                {
                    // The empty check guards Last(), which throws on an empty sequence.
                    if (!String.IsNullOrEmpty(_uriHttpMasterTp) && _uriHttpMasterTp.Last() != '/')
                        _uriHttpMasterTp += '/';
                }
            }
        }



        [JsonProperty("RdpServer")]
        public string RdpServer
        {
            get { return _rdpServer; }
            set { _rdpServer = value; }
        }

        public string RdpServerIp
        {
            get { return GetSplit(_rdpServer, 0); }
            set { _rdpServer = SetSplit(_rdpServer, value, 0); }
        }

        public string RdpServerPort
        {
            get { return GetSplit(_rdpServer, 1); }
            set { _rdpServer = SetSplit(_rdpServer, value, 1); }
        }

        [JsonProperty("EnablePipeIPC")]
        public bool EnablePipeIpc
        {
            get { return _enablePipeIpc; }
            set { _enablePipeIpc = value; }
        }

        [JsonProperty("SslSubjectName")]
        public string SslSubjectName
        {
            get { return _sslSubjectName; }
            set { _sslSubjectName = value; }
        }


		[JsonProperty("WsSendBufferSize")]
		public UInt16 WsSendBufferSize
        {
            get { return _wsSendBufferSize; }
            set { _wsSendBufferSize = value; }
        }
		[JsonProperty("WsTimeSendEvent")]
		public UInt16 WsTimeSendEvent
        {
            get { return _wsTimeSendEvent; }
            set { _wsTimeSendEvent = value; }
        }
		[JsonProperty("WssServer")]
		public string WssServer
        {
            get { return _wssServer; }
            set { _wssServer = value; }
        }
		[JsonProperty("WsServer")]
		public string WsServer
        {
            get { return _wsServer; }
            set { _wsServer = value; }
        }
		[JsonProperty("EnableWebSocket")]
		public bool EnableWebSocket
        {
            get { return _enableWebSocket; }
            set { _enableWebSocket = value; }
        }

		[JsonProperty("WebServer")]
		public string WebServer
        {
            get { return _webServer; }
            set { _webServer = value; }
        }


        public string WebServerIp
        {
            get { return GetSplit(_webServer, 0); }
            set { _webServer = SetSplit(_webServer, value, 0); }
        }

        public string WebServerPort
        {
            get { return GetSplit(_webServer, 1); }
            set { _webServer = SetSplit(_webServer, value, 1); }
        }

        public int WebServerDispatcherPort
        {
            get {   int port = 0;
                    Int32.TryParse(GetSplit(_webServer, 1), out port);
                    if (this.EnableLoadBalacing)
                        port++; 
                    return port; 
                }
        }


        [JsonProperty("EnableWebServer")]
		public bool EnableWebServer
        {
            get { return _enableWebServer; }
            set { _enableWebServer = value; }
        }
		[JsonProperty("SrcWebUrl")]
		public string SrcWebUrl
        {
            get { return _srcWebUrl; }
            set { _srcWebUrl = value; }
        }

		[JsonProperty("ImgSavePath")]
		public string ImgSavePath
        {
            get { return _imgSavePath; }
            set { _imgSavePath = value; }
        }
        [JsonProperty("EnableCacheImage")]
        public string EnableCacheImage
        {
            get { return _enableCacheImage; }
            set { _enableCacheImage = value; }
        }
        [JsonProperty("NumStartPipe")]
		public UInt16 NumStartPipe
        {
            get { return _numStartPipe; }
            set { _numStartPipe = value; }
        }
		[JsonProperty("TimeOutStartRdp")]
		public UInt16 TimeOutStartRdp
        {
            get { return _timeOutStartRdp; }
            set { _timeOutStartRdp = value; }
        }
		[JsonProperty("NumSessions")]
		public UInt16 NumSessions
        {
            get { return _numSessions; }
            set { _numSessions = value; }
        }
		[JsonProperty("rdpPWD")] // Configuration parameter list
		public string RdpPWD
        {
            get { return _rdpPwd; }
            set { _rdpPwd = value; }
        }

        /// <summary>
        /// The getter always puts the domain and a backslash first, even when the user side is
        /// empty: with domain "." and the default "@" it returns a dot followed by a backslash.
        /// </summary>
        public string RdpUser
        {
            get { return _domain + "\\" + GetSplit(_rdpPwd, 0); }
            set
            {
                Int32 p = value.IndexOf('\\');
                if (p >= 0)
                    _domain = value.Substring(0,p);
                // With the default "@", a user "usr" is stored as "usr@". If _rdpPwd has no '@',
                // SetSplit returns "" and the stored value becomes empty.
                this._rdpPwd = SetSplit(_rdpPwd, value.Substring(p + 1), 0); // remove domain name
            }
        }
        /// <summary>
        /// Changes only the part after the first '@', keeping the user side; "usr@" with "pw"
        /// becomes "usr@pw".
        /// </summary>
        public string RdpPwd
        {
            get { return GetSplit(_rdpPwd, 1);  }
            set {  _rdpPwd = this.SetSplit( _rdpPwd, value,1); }
        }

        [JsonProperty("serverID")] // Configuration parameter list
        public string ServerId
        {
            get { return _serverId; }
            set { _serverId = value; }
        }
		[JsonProperty("serverPORT")] // Configuration parameter list
		public UInt16 ServerPort
        {
            get { return _serverPort; }
            set { _serverPort = value; }
        }
		[JsonProperty("serverIP")] // Configuration parameter list
		public string ServerIp
        {
            get { return _serverIp; }
            set { _serverIp = value; }
        }

		[JsonProperty("Domain")] // Configuration parameter list
		public string Domain
        {
            get { return _domain; }
            set { this._domain = value; }
        }

        [JsonProperty("localPORT")] // Configuration parameter list
		public UInt16 LocalPort
        {
            get { return _localPort;  }
            set { _localPort=value; }
        }
        [JsonProperty("localIP")] // Configuration parameter list
		public string LocalIp
        {
            get { return _localIp; }
            set { _localIp = value; }
        }
		
		[JsonProperty("licenza")] // Configuration parameter list
		public string Licenza
        {
            get { return _licenza; }
            set { this._licenza = value; }
        }

		

		public event PropertyChangedEventHandler PropertyChanged;
		protected virtual void OnPropertyChanged(string propertyName = null)
		{
			PropertyChangedEventHandler handler = PropertyChanged;
			if (handler != null)
			{
				handler(this, new PropertyChangedEventArgs(propertyName));
			}
		}
	}
}
