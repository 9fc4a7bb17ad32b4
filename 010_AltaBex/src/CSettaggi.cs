/*
 * Holds the dispatcher's configuration as one JSON-serializable object, checks its fields for WPF
 * bindings, and loads and saves it through a shared static instance. Settings keeps most values in
 * private fields behind plain property wrappers. Several pairs, such as user and password or host
 * and port, are stored as one "left@right" string that GetSplit and SetSplit read and rewrite, so
 * each pair is a single JSON value. Its IDataErrorInfo indexer checks one property at a time and
 * can also update related properties, query DNS and TCP listeners, call a master over HTTP, or ask
 * for domain credentials. CSettaggi holds the live Settings in Settaggi and writes it encrypted to
 * config.ini or config.test. On load it replaces Settaggi with a newly deserialized object, then
 * applies migration steps and fixed defaults.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.DirectoryServices.AccountManagement;
using System.IO;
using System.Linq;
using System.Management;
using System.Net;
using System.Net.Http;
using System.Net.NetworkInformation;
using System.ServiceProcess;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media.Effects;
using AltaBex.Utilities;
using Common = AltaBex.Utilities.Common;
using PellaLor;
using WPF_Dispatch;

namespace AltaBex
{
    /// <summary>
    /// With MemberSerialization.OptOut every public field and property is serialized, including the
    /// unattributed split views such as TpdbServerUser, RdpUser and WebServerIp, so on load their
    /// setters run as well, in the order the JSON lists them. Deserializing runs the constructor
    /// first and then the setters, so setters with side effects such as ServerIp and WebServer run
    /// after the constructor's own network defaults.
    /// </summary>
    [JsonObject(MemberSerialization.OptOut)]
    public class Settings : IDataErrorInfo, INotifyPropertyChanged
    {
        /// <summary>
        /// Filled by the constructor and also written by the RdpUser setter when the assigned value
        /// contains a backslash; the RdpUser getter puts it in front of the user name.
        /// </summary>
        private string _domain;
        /// <summary>
        /// Set in the constructor to a cache folder under Common.GetNormalizeVBRPath(); both
        /// Loaddati overloads create this directory when it does not exist.
        /// </summary>
        private string _imgSavePath;

        private bool _disableTpGateway;
        [JsonProperty("alias")] public Hashtable Alias = new Hashtable();
        [JsonProperty("StartAsService")]
        public bool StartAsService
        {
            get { return _startAsService; }
            set { _startAsService = value; }
        }

        /// <summary>
        /// Each value is a JSON string with hkb, desc, tid and def fields. The constructor seeds
        /// key 0, and CSettaggi.GetHKybDef picks the entry whose def is true, falling back to key
        /// 0.
        /// </summary>
        [JsonProperty("languages")]
        public Dictionary<int, string> Languages = new Dictionary<int, string>();

        [JsonProperty("Versione")]
        public string Versione
        {
            get { return _versione; }
            set { _versione = value; }
        }

        /// <summary>
        /// Backed by _disableTpGateway, which is declared apart from the other fields;
        /// Loaddati(bool) sets it true when it migrates an unversioned configuration whose WsServer
        /// carries a port.
        /// </summary>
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

        /// <summary>
        /// Read by the UriHttpMasterTp setter, by WebServerDispatcherPort and by the
        /// UriHttpMasterTp and ServerPort validation cases, so toggling it changes how each of
        /// those computes. Loaddati(bool) forces it true for configurations without Versione.
        /// </summary>
        [JsonProperty("EnableLoadBalacing")]
        public bool EnableLoadBalacing
        {
            get { return _enableLoadBalacing; }
            set { _enableLoadBalacing = value; }
        }

        /// <summary>
        /// Holds the database login as "user@password". TpdbServerUser and TpdbServerPwd below are
        /// views on its two halves, and the default "postgres@" gives user postgres with an empty
        /// password.
        /// </summary>
        [JsonProperty("TPDBServerUP")]
        public string TpdbServerUp
        {
            get { return _tPdbServerUp; }
            set { _tPdbServerUp = value; }
        }
        /// <summary>
        /// Reads the text before the first '@'. The setter keeps the password part, so assigning
        /// "admin" to "postgres@" yields "admin@".
        /// </summary>
        public string TpdbServerUser
        {
            get { return GetSplit(_tPdbServerUp, 0); }
            set { _tPdbServerUp = SetSplit(_tPdbServerUp, value, 0); }
        }
        /// <summary>
        /// Everything after the first '@', so the password may itself contain '@'. Assigning
        /// "secret" to "postgres@" yields "postgres@secret".
        /// </summary>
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
        public ushort TpdbServerPort
        {
            get { return _tPdbServerPort; }
            set { _tPdbServerPort = value; }
        }

        /// <summary>
        /// Overwritten by the UriHttpMasterTp validation case, either from the host in the master
        /// URL or from the configuration the master returns.
        /// </summary>
        [JsonProperty("TPDBServerIP")]
        public string TpdbServerIp
        {
            get { return _tPdbServerIp; }
            set { _tPdbServerIp = value; }
        }

        /// <summary>
        /// When load balancing is off, the setter appends a trailing '/' so the validation case can
        /// append "admin?getconfig" directly. With load balancing on, the value is stored as given.
        /// The flag's value at the moment of assignment decides, so during deserialization the JSON
        /// order of EnableLoadBalacing and UriHttpMasterTp matters.
        /// </summary>
        [JsonProperty("UriHttpMasterTp")]
        public string UriHttpMasterTp
        {
            get { return _uriHttpMasterTp; }
            set
            {
                _uriHttpMasterTp = value;
                if (EnableLoadBalacing) return;
                else
                {
                    if (!string.IsNullOrEmpty(_uriHttpMasterTp) && _uriHttpMasterTp.Last() != '/') _uriHttpMasterTp += "/";
                }
            }

        }

        /// <summary>
        /// Stored as "host@port", with default "localhost@3389". RdpServerIp and RdpServerPort
        /// split it, and Loaddati(bool) fills an empty port with 3389.
        /// </summary>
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
        public ushort WsSendBufferSize
        {
            get { return _wsSendBufferSize; }
            // Values above 16384 are clamped, so assigning 20000 stores 16384. Smaller values,
            // including 0, pass through unchanged.
            set { _wsSendBufferSize = value > 16384 ? (ushort)16384 : value; }
        }
        [JsonProperty("WsTimeSendEvent")]
        public ushort WsTimeSendEvent
        {
            get { return _wsTimeSendEvent; }
            set { _wsTimeSendEvent = value; }
        }
        /// <summary>
        /// Loaddati(bool) resets this and WsServer to "@" after every successful load. Before that,
        /// for an unversioned configuration, the port of a two-part WsServer is moved into
        /// ServerPort.
        /// </summary>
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
            set
            {
                if (!value.StartsWith("0.0.0.0"))
                    _webServer = Dns.GetHostEntry(value.Split('@')[0]).HostName.Contains(Dns.GetHostName()) ? value : $"{TraceRoute.GetTraceRoute("google.com")}@{value.Split('@')[1]}";
                else
                {
                    _webServer = $"{TraceRoute.GetTraceRoute("google.com")}@{value.Split('@')[1]}";
                }

            }
        }
        /// <summary>
        /// Replaces only the host part through SetSplit and skips the DNS check of the WebServer
        /// setter. The constructor and the ServerIp validation case set the host this way.
        /// </summary>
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

        /// <summary>
        /// Returns the port part of _webServer as a number, plus one when load balancing is on. For
        /// example, "host@9090" gives 9091 with load balancing and 9090 without. If the port does
        /// not parse, TryParse leaves 0, so the result is 0 or 1. Being get-only, it is written to
        /// JSON but ignored on load.
        /// </summary>
        public int WebServerDispatcherPort
        {
            get
            {
                int.TryParse(GetSplit(_webServer, 1),out int port);
                if (_enableLoadBalacing)
                {
                    port++;
                }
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
        public ushort NumStartPipe
        {
            get { return _numStartPipe; }
            set { _numStartPipe = value; }
        }

        [JsonProperty("TimeOutStartRdp")]
        public ushort TimeOutStartRdp
        {
            get { return _timeOutStartRdp; }
            set { _timeOutStartRdp = value; }
        }
        [JsonProperty("NumSessions")]
        public ushort NumSessions
        {
            get { return _numSessions; }
            set { _numSessions = value; }
        }
        /// <summary>
        /// Holds "user@password" for the RDP account. The default "@" means both parts are empty.
        /// RdpUser and RdpPwd split it, while the domain is kept separately in _domain.
        /// </summary>
        [JsonProperty("rdpPWD")]
        public string rdpPWD
        {
            get { return _rdpPwd; }
            set { _rdpPwd = value; }
        }
        public string RdpUser
        {
            // Always puts _domain and a backslash in front, so domain "." and user "op" give
            // ".\op". A null _domain gives "\op".
            get { return _domain + @"\" + GetSplit(_rdpPwd, 0); }
            set
            {
                // Text before the first backslash goes into _domain, and the rest becomes the user
                // part. Without a backslash IndexOf gives -1, so Substring(0) stores the whole
                // value as the user and _domain is left unchanged.
                var t = value.IndexOf('\\');
                if (t >= 0)
                    _domain = value.Substring(0, t);
                _rdpPwd = SetSplit(_rdpPwd, value.Substring(t + 1), 0);
            }
        }
        public string RdpPwd
        {
            get { return GetSplit(_rdpPwd, 1); }
            set { _rdpPwd = SetSplit(_rdpPwd, value, 1); }
        }
        [JsonProperty("serverID")]
        public string ServerId
        {
            get { return _serverId; }
            set { _serverId = value; }
        }
        [JsonProperty("serverPORT")]
        public ushort ServerPort
        {
            get { return _serverPort; }
            set { _serverPort = value; }
        }
        [JsonProperty("serverIP")]
        public string ServerIp
        {
            get { return _serverIp; }
            set
            {
                if (null == value)
                    _serverIp = Dns.GetHostName();
                else if (value != "0.0.0.0")
                    _serverIp = Dns.GetHostEntry(value).HostName.Contains(Dns.GetHostName()) ? value : TraceRoute.GetTraceRoute("google.com")?.ToString();
                else { _serverIp = TraceRoute.GetTraceRoute("google.com")?.ToString(); }
            }

        }
        /// <summary>
        /// The value "." marks a local account in the RdpUser validation. The constructor sets it
        /// to "." when the user's domain name equals the machine name.
        /// </summary>
        [JsonProperty("Domain")]
        public string Domain
        {
            get { return _domain; }
            set { _domain = value; }
        }
        /// <summary>
        /// With load balancing on, the ServerPort validation sets this to the first free port above
        /// ServerPort. The default 9991 is ServerPort's default plus one.
        /// </summary>
        [JsonProperty("localPORT")]
        public ushort LocalPort
        {
            get { return _localPort; }
            set { _localPort = value; }
        }
        [JsonProperty("localIP")]
        public string LocalIp
        {
            get { return _localIp; }
            set { _localIp = value; }
        }
        [JsonProperty("licenza")]
        public string Licenza
        {
            get { return _licenza; }
            set { _licenza = value; }
        }

        private string _versione = "";
        private string _licenza = "";
        private string _localIp = "127.0.0.1";
        private ushort _localPort = 9991;
        private string _serverIp = "";
        private ushort _serverPort = 9990;
        private string _serverId = "Poseydon_350";
        private string _rdpPwd = "@";
        private ushort _numSessions = 1;
        private ushort _timeOutStartRdp = 5000;
        private ushort _numStartPipe = 1;
        private string _enableCacheImage = "Proxy";
        private string _srcWebUrl = "/www/rvb/rvb_main/getFile";
        private bool _enableWebServer = true;
        private string _webServer = "@9090";
        private bool _enableWebSocket = true;
        private string _wsServer = "@";
        private string _wssServer = "@";
        private ushort _wsTimeSendEvent = 5;
        private ushort _wsSendBufferSize = 8192;
        private string _sslSubjectName = "acme.com";
        private bool _enablePipeIpc = true;
        private string _rdpServer = "localhost@3389";
        private string _tPdbServerIp = "127.0.0.1";
        private ushort _tPdbServerPort = 5432;
        private string _tPdbServerUp = "postgres@";
        private string _tPdbServerDb= "dbportale";
        private bool _enableLoadBalacing = true;
        private string _uriHttpMasterTp = "";
        private bool _enableLegacy = true;
        private bool _startAsService = true;
        /// <summary>
        /// Seeds network defaults from TraceRoute.GetTraceRoute("google.com") through the ServerIp
        /// setter and the WebServerIp view, which keeps port 9090 from the default. Any exception,
        /// including a DNS failure inside ServerIp, is shown in a message box and skips the
        /// remaining steps. In that case _imgSavePath and _domain stay null and Languages stays
        /// empty.
        /// </summary>
        public Settings()
        {
            try
            {
                var ip = TraceRoute.GetTraceRoute("google.com");
                ServerIp = ip?.ToString();
                WebServerIp = ip?.ToString();
                _imgSavePath = Common.GetNormalizeVBRPath() +@"cache";
                // "." when the user's domain name equals the machine name, which the RdpUser
                // validation treats as a local account; otherwise the machine's IP domain name.
                _domain = Environment.UserDomainName == Environment.MachineName ? "." : IPGlobalProperties.GetIPGlobalProperties().DomainName;
                Languages.Add(0, "{\"hkb\":\"00000410\",\"desc\":\"Italiano\",\"tid\":\"IT\",\"def\":true}");
            }
            catch (Exception ex)
            {
                MessageBox.Show(@"Errore in inizializzazione classe SETTINGS: " + ex.Message, @"Errore", MessageBoxButton.OK);
            }
        }

        /// <summary>
        /// Returns false when the string does not resolve through Dns.GetHostEntry, and, for
        /// IPv4-shaped strings, also when IPAddress.TryParse fails; other names pass once they
        /// resolve. Null throws ArgumentNullException before the try, and the indexer's catch
        /// blocks turn that into the error message.
        /// </summary>
        private bool CheckIpValid(string strIp)
        {
            if (strIp == null) throw new ArgumentNullException(nameof(strIp));
            var ret = true;
            try
            {
                var host = Uri.CheckHostName(strIp);
                if (host == UriHostNameType.IPv4)
                {
                    ret = !string.IsNullOrEmpty(strIp) && IPAddress.TryParse(strIp, out var addr);
                }
                Dns.GetHostEntry(strIp);

            }
            catch (Exception)
            {
                ret = false;
            }
            return ret;
        }
        /// <summary>
        /// Returns "" when val is null or has no part at pos. The part at 1 runs to the end, e.g.
        /// "user@p@ss" gives "p@ss".
        /// </summary>
        private string GetSplit(string val, short pos)
        {
            var ret = "";
            try
            {
                ret = val.Split(new[] { '@' }, 2)[pos];
            }
            catch (Exception)
            {
            }
            return ret;
        }

        /// <summary>
        /// Rebuilds "left@right" with one side replaced. For pos 0 the right side is taken with a
        /// split count of 2, so "u@p@ss" with "x" gives "x@p@ss". For pos 1 only the text before
        /// the first '@' is kept, so "host" with "3389" gives "host@3389". If the stored value is
        /// null, or has no '@' when pos is 0, the exception is swallowed and an empty string is
        /// returned, which drops the other part.
        /// </summary>
        private string SetSplit(string variable, string newval, short pos)
        {
            var ret = "";
            try
            {
                if (pos == 0)
                {
                    ret = newval + "@" + variable.Split(new[] { '@' }, 2)[1];
                }
                else
                {
                    ret = variable.Split('@')[0] + "@" + newval;
                }
            }
            catch (Exception)
            {
            }
            return ret;
        }
        /// <summary>
        /// Same compact JSON as CSettaggi.GetSerialize produces for the shared instance. It is not
        /// encrypted, unlike what Save writes.
        /// </summary>
        public string ToJson()
        {
            return JsonConvert.SerializeObject(this);
        }

        #region IDataErrorInfo Members

        /// <summary>
        /// WPF calls this once per bound property name, and a null result means the value is valid.
        /// Several cases also write other properties and raise PropertyChanged, resolve names
        /// through DNS, list TCP listeners, fetch the master's configuration over HTTP or open a
        /// login dialog, so a call can block. Each case turns its exceptions into the returned
        /// message. The wait cursor set first is reset to the arrow after the switch.
        /// </summary>
        public string this[string columnName]
        {
            get
            {
                string result = null;
                Mouse.OverrideCursor = Cursors.Wait;
                switch (columnName)
                {
                    case nameof(Settings.UriHttpMasterTp):
                        try
                        {
                            // new Uri throws for a relative or empty value, and that exception's
                            // message becomes the error text.
                            string newHost = new Uri(UriHttpMasterTp).Host;
                            if (!CheckIpValid(newHost))
                            {
                                throw new Exception("Host IPv4 address or Name is not valid !");
                            }
                            if (EnableLoadBalacing)
                            {
                                TpdbServerIp = newHost.Equals(Environment.MachineName,
                                    StringComparison.InvariantCultureIgnoreCase)
                                    ? "127.0.0.1"
                                    : newHost;
                                OnPropertyChanged("TpdbServerIp");
                                LocalIp = "127.0.0.1";
                            }
                            else
                            {
                                // Without load balancing the master must be another machine.
                                // Loopback names and hosts that resolve to the local host name are
                                // rejected before any request is sent.
                                if (newHost.Equals("localhost", StringComparison.OrdinalIgnoreCase) ||
                                    newHost.Equals("127.0.0.1"))
                                {
                                    throw new Exception("Verificare IP Master, non può essere localhost o loopback !");
                                }

                                if (Dns.GetHostEntry(newHost).HostName.Contains(Dns.GetHostName()))
                                {
                                    throw new Exception("Verificare IP Master, non può essere la corrente macchina !");
                                }
                                var client = new HttpClient();
                                // The URL is built from CSettaggi.Settaggi, the shared instance,
                                // rather than from this object. The trailing '/' that the setter
                                // adds when load balancing is off separates the base URL from
                                // "admin?getconfig". .Result waits for the reply synchronously.
                                var replyString = client.GetStringAsync(CSettaggi.Settaggi.UriHttpMasterTp + "admin?getconfig").Result;
                                if (string.IsNullOrEmpty(replyString))
                                {
                                    throw new Exception("Recupero dati configurazione DB Polyedro da Master fallito !");
                                }
                                var data = JObject.Parse(replyString);
                                TpdbServerIp = data.Value<string>("TPDBServerIP");
                                if (TpdbServerIp.Contains("127.0.0.1") ||
                                    TpdbServerIp.Contains("localhost")) TpdbServerIp = newHost;
                                TpdbServerPort = data.Value<ushort>("TPDBServerPort");
                                TpdbServerUp = data.Value<string>("TPDBServerUP");
                                TpdbServerDb = data.Value<string>("TPDBServerDB");
                                OnPropertyChanged("TpdbServerIp");
                                OnPropertyChanged("TpdbServerPort");
                                OnPropertyChanged("TpdbServerUser");
                                OnPropertyChanged("TpdbServerPwd");
                            }
                        }
                        catch (Exception ex)
                        {
                            result = ex.Message;
                        }
                        break;
                    case nameof(Settings.ServerIp):
                        try
                        {
                            // The server IP must resolve, must not be loopback, and must resolve
                            // to a name containing the local host name. Once it passes, the host
                            // part of _webServer takes the same value and WebServerIp is notified.
                            if (!CheckIpValid(ServerIp))
                            {
                                throw new Exception("Host IPv4 address or Name is not valid !");
                            }
                            if (ServerIp.Equals("localhost", StringComparison.OrdinalIgnoreCase) ||
                                ServerIp.Equals("127.0.0.1"))
                            {
                                throw new Exception("Il Server IP non può essere impostato su localhost o loopback !");
                            }
                            if (!Dns.GetHostEntry(ServerIp).HostName.Contains(Dns.GetHostName()))
                            {
                                throw new Exception("Il Server IP deve appartenere alla macchina locale !");
                            }
                            WebServerIp = ServerIp;
                            OnPropertyChanged("WebServerIp");
                        }
                        catch (Exception ex)
                        {
                            result = ex.Message;
                        }
                        break;

                    case nameof(Settings.ServerPort):
                        try
                        {
                            // Rejects a port that already has an active TCP listener. With load
                            // balancing on, LocalPort starts at ServerPort + 1 and moves past
                            // every busy port. For example, ServerPort 9990 with 9991 busy and
                            // 9992 free gives LocalPort 9992. The listener list is fetched again
                            // on each pass of the loop.
                            if (IPGlobalProperties.GetIPGlobalProperties().GetActiveTcpListeners().Count(x => x.Port == ServerPort) >
                                0) throw new Exception("Porta già in uso !");
                            if (EnableLoadBalacing)
                            {
                                LocalPort = (ushort)(1 + ServerPort);
                                while (IPGlobalProperties.GetIPGlobalProperties().GetActiveTcpListeners()
                                           .Count(x => x.Port == LocalPort) > 0)
                                {
                                    LocalPort++;
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            result = ex.Message;
                        }
                        break;

                    case nameof(Settings.LocalIp):
                        try
                        {
                            if (!CheckIpValid(LocalIp))
                            {
                                throw new Exception("Host IPv4 address or Name is not valid !");
                            }
                        }
                        catch (Exception ex)
                        {
                            result = ex.Message;
                        }
                        break;
                    case nameof(Settings.TpdbServerIp):
                        try
                        {
                            if (!CheckIpValid(TpdbServerIp))
                            {
                                throw new Exception("Host IPv4 address or Name is not valid !");
                            }
                        }
                        catch (Exception ex)
                        {
                            result = ex.Message;
                        }
                        break;
                    case nameof(Settings.WebServerIp):
                        try
                        {
                            if (!CheckIpValid(WebServerIp))
                            {
                                throw new Exception("Host IPv4 address or Name is not valid !");
                            }
                            if (!Dns.GetHostEntry(WebServerIp).HostName.Contains(Dns.GetHostName()))
                            {
                                throw new Exception("Il Server IP deve appartenere alla macchina locale !");
                            }
                        }
                        catch (Exception ex)
                        {
                            result = ex.Message;
                        }
                        break;

                    case nameof(Settings.WebServerPort):
                        try
                        {
                            // Compares each listener's port as text with the stored port string
                            // rather than as a number.
                            if (IPGlobalProperties.GetIPGlobalProperties().GetActiveTcpListeners()
                                    .Count(x => x.Port.ToString().Equals(WebServerPort)) > 0) throw new Exception("Porta già in uso !");
                        }
                        catch (Exception ex)
                        {
                            result = ex.Message;
                        }
                        break;

                    case nameof(Settings.RdpUser):
                        try
                        {
                            // With EnableLegacy off, this break leaves the switch from inside the
                            // try. No check runs, and the cursor is still reset after the switch.
                            if (!EnableLegacy) break;
                            // The getter always returns _domain + "\" + user, so these checks fail
                            // when _domain is null or empty or when the user part is empty.
                            if (!(RdpUser.IndexOf('\\') > 0)) throw new Exception(@"Manca il dominio o locale (.) !");
                            if (string.IsNullOrEmpty(RdpUser.Split('\\')[0])) throw new Exception(@"Immettere il dominio o locale (.) !");
                            if (string.IsNullOrEmpty(RdpUser.Split('\\')[1])) throw new Exception("Immettere nome utente locale o di dominio !");
                            // If UserIsLocal is true and Domain is not ".", credentials come from
                            // LogIn.Show and are stored as PrincipalUser and PrincipalPwd before
                            // FindAdUser checks the user in that domain. A local Domain clears
                            // them and uses FindUser. If UserIsLocal is false, "." uses FindUser
                            // with the principal left as it is, and any other domain clears the
                            // principal and uses FindAdUser. Every lookup uses the part after the
                            // backslash.
                            if (GetsioneUtente.UserIsLocal())
                            {
                                if (Domain != ".")
                                {
                                    var cu = new CredentialDomain();
                                    LogIn.Show(Domain, ref cu);
                                    GetsioneUtente.PrincipalUser = Domain + @"\" + cu.Utente;
                                    GetsioneUtente.PrincipalPwd = cu.Password;
                                    if (!GetsioneUtente.FindAdUser(RdpUser.Split('\\')[1], Domain))
                                    {
                                        throw new Exception($@"Utente non trovato per il dominio {Domain} !");
                                    }
                                }
                                else
                                {
                                    GetsioneUtente.PrincipalUser = null;
                                    GetsioneUtente.PrincipalPwd = null;
                                    if (!GetsioneUtente.FindUser(RdpUser.Split('\\')[1]))
                                    {
                                        throw new Exception($@"Utente non trovato tra utenti locali {Environment.MachineName} !");
                                    }
                                }
                            }
                            else
                            {
                                if (Domain == ".")
                                {
                                    if (!GetsioneUtente.FindUser(RdpUser.Split('\\')[1]))
                                    {
                                        throw new Exception($@"Utente non trovato tra utenti locali {Environment.MachineName} !");
                                    }
                                }
                                else
                                {
                                    GetsioneUtente.PrincipalUser = null;
                                    GetsioneUtente.PrincipalPwd = null;
                                    if (!GetsioneUtente.FindAdUser(RdpUser.Split('\\')[1], Domain))
                                    {
                                        throw new Exception(string.Format($@"Utente non trovato per il dominio {Domain} !", Domain));
                                    }
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            result = ex.Message;
                        }
                        break;

                    case nameof(Settings.RdpServerIp):
                        try
                        {
                            // An empty RDP host skips the check; only a non-empty host must pass
                            // CheckIpValid.
                            if (RdpServerIp != "")
                            {
                                if (!CheckIpValid(RdpServerIp))
                                {
                                    throw new Exception("Host IPv4 address or Name is not valid !");
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            result = ex.Message;
                        }
                        break;
                    default:
                        break;
                }
                Mouse.OverrideCursor = Cursors.Arrow;

                return result;
            }
        }

        /// <summary>
        /// The object-level error is always null; all validation happens per property through the
        /// indexer.
        /// </summary>
        public string Error { get { return null; } }

        #endregion IDataErrorInfo Members

        #region Implementation of INotifyPropertyChanged

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Raised by the indexer after it changes related properties, so bound controls refresh.
        /// The plain setters raise nothing.
        /// </summary>
        protected virtual void OnPropertyChanged(string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        #endregion Implementation of INotifyPropertyChanged

    }

    /// <summary>
    /// Holds the process-wide Settings in Settaggi. Both Loaddati overloads replace that reference,
    /// so code that kept the old instance does not see the loaded values.
    /// </summary>
    internal static class CSettaggi
    {
        public static Settings Settaggi = new Settings();
        public static string KeybDefaultLayout = "";
        /// <summary>
        /// Records the path used by the latest Save or Loaddati(bool) call.
        /// </summary>
        private static string _fname = "";
        public static string GetSerialize()
        {
            return JsonConvert.SerializeObject(Settaggi, Formatting.None);
        }

        /// <summary>
        /// Returns the hkb of the language marked def. If several are marked, the last one
        /// enumerated wins. If none is marked it falls back to entry 0, and a missing key 0 or an
        /// unreadable entry there yields "". Entries in the loop are parsed outside the try, so a
        /// malformed entry throws to the caller.
        /// </summary>
        public static string GetHKybDef()
        {
            string hkb = "";
            foreach (var language in Settaggi.Languages)
            {
                var ls = JObject.Parse(language.Value);
                if (ls.Value<bool>("def"))
                {
                    hkb = ls.Value<string>("hkb");
                }
            }
            try
            {

                if (string.IsNullOrEmpty(hkb)) hkb = JObject.Parse(Settaggi.Languages[0]).Value<string>("hkb");
            }
            catch (Exception)
            {
                hkb = "";
            }
            return hkb;
        }

        /// <summary>
        /// Empty when no default layout is known; otherwise the full text of that layout's .cfg
        /// file.
        /// </summary>
        public static string LoadKeybDefaultLayout()
        {
            string hkb = GetHKybDef();
            if (hkb != "")
                return LoadKeybLayout(hkb);
            else return "";
        }

        /// <summary>
        /// Reads the whole of &lt;base&gt;Keyboard\&lt;hkb&gt;.cfg. A missing file or a read error
        /// gives "". With the constructor's default language the file is 00000410.cfg.
        /// </summary>
        public static string LoadKeybLayout(string hkb)
        {
            string ret = "";
            string filename = Common.GetNormalizeVBRPath()+@"Keyboard\" + hkb + ".cfg";
            if (!File.Exists(filename)) return ret;
            try
            {
                using (StreamReader sr = new StreamReader(filename))
                {
                    ret = sr.ReadToEnd();
                }
            }
            catch (Exception)
            {
            }
            return ret;
        }

        /// <summary>
        /// Returns false on success and true on failure. The test flag picks config.test instead of
        /// config.ini in the Dispatcher folder. The JSON is encrypted with CryptonEncDec before it
        /// is written, and the file is overwritten. Loaddati(bool) decrypts any content that does
        /// not start with '{'.
        /// </summary>
        public static bool Save(bool test = false)
        {
            try
            {
                _fname = test ? $@"{Common.GetNormalizeVBRPath()}Dispatcher\config.test" : $@"{Common.GetNormalizeVBRPath()}Dispatcher\config.ini";
                var act = JsonConvert.SerializeObject(Settaggi);
                act = CryptonEncDec.Encrypt(act, @"<CONFIG_ENCRYPTION_KEY>");
                using (StreamWriter wriFile = new StreamWriter(_fname))
                {
                    wriFile.Write(act);
                }
                return false;
            }
            catch (Exception)
            {
                return true;
            }
        }
        /// <summary>
        /// Takes plain JSON, not encrypted text. It replaces Settaggi, creates the image folder and
        /// returns false on success. Null or empty input returns true and keeps the current
        /// instance. The migration and default steps of the file overload do not run here.
        /// </summary>
        public static bool Loaddati(string newcfg)
        {
            var ret = true;
            try
            {
                if (!string.IsNullOrEmpty(newcfg))
                {
                    try
                    {
                        var act = newcfg;
                        Settaggi = JsonConvert.DeserializeObject<Settings>(act);
                        if (!Directory.Exists(Settaggi.ImgSavePath)) Directory.CreateDirectory(Settaggi.ImgSavePath);
                        ret = false;
                    }
                    catch (Exception)
                    {
                        ret = true;
                    }
                }
            }
            catch
            {

            }
            return ret;
        }
        /// <summary>
        /// Uses the same return convention as Save: false only after a successful read. A missing
        /// file keeps the existing instance, applies the fixed version and WebSocket defaults to
        /// it, and still returns true.
        /// </summary>
        public static bool Loaddati(bool test)
        {
            var ret = true;
            try
            {
                _fname = test ? $@"{Common.GetNormalizeVBRPath()}Dispatcher\config.test" : $@"{Common.GetNormalizeVBRPath()}Dispatcher\config.ini";
                if (File.Exists(_fname))
                {
                    try
                    {
                        string act;
                        using (StreamReader sr = new StreamReader(_fname))
                        {
                            act = sr.ReadToEnd();
                        }
                        // Content starting with '{' is read as plain JSON. An empty file makes
                        // act[0] throw, and the load returns true. A test load is decrypted the
                        // same way.
                        if (act[0] != '{')
                        {
                            act = CryptonEncDec.Decrypt(act, @"<CONFIG_ENCRYPTION_KEY>");
                        }
                        Settaggi = JsonConvert.DeserializeObject<Settings>(act);
                        if (!Directory.Exists(Settaggi.ImgSavePath)) Directory.CreateDirectory(Settaggi.ImgSavePath);
                        // Goes through SetSplit at position 1, so a stored "host" with no '@'
                        // becomes "host@3389" and "host@" also gets 3389.
                        if (Settaggi.RdpServerPort == "") Settaggi.RdpServerPort = "3389";
                        // A missing Versione marks an older configuration. config.ini and
                        // rdpservers.ini are backed up, and rdpservers.ini is deleted. If
                        // rdpservers.ini does not exist, its backup is skipped.
                        if (String.IsNullOrEmpty(Settaggi.Versione))
                        {
                            // The backup source is always config.ini, even when the test flag
                            // selected config.test. File.Delete does not throw when rdpservers.ini
                            // is absent, so only the copy needs the existence check.
                            File.Copy($@"{Common.GetNormalizeVBRPath()}Dispatcher\config.ini", $@"{Common.GetNormalizeVBRPath()}Dispatcher\config.bak", true);
                            if (File.Exists($@"{Common.GetNormalizeVBRPath()}Dispatcher\rdpservers.ini"))
                                File.Copy($@"{Common.GetNormalizeVBRPath()}Dispatcher\rdpservers.ini", $@"{Common.GetNormalizeVBRPath()}Dispatcher\rdpservers.bak", true);
                            File.Delete($@"{Common.GetNormalizeVBRPath()}Dispatcher\rdpservers.ini");
                            // Unversioned configurations are switched to load balancing. If
                            // WebSocket is on and WsServer splits into exactly two parts, its port
                            // becomes ServerPort and the gateway is disabled, so "@8080" gives
                            // ServerPort 8080. An empty or non-numeric port makes Convert.ToUInt16
                            // throw, and that exception is ignored.
                            Settaggi.EnableLoadBalacing = true;
                            if (Settaggi.EnableWebSocket)
                            {
                                try
                                {
                                    if (Settaggi.WsServer.Split('@').Count() == 2)
                                    {
                                        Settaggi.ServerPort = Convert.ToUInt16(Settaggi.WsServer.Split('@')[1]);
                                        Settaggi.DisableGateway = true;
                                    }
                                }
                                catch (Exception)
                                {

                                }

                            }
                        }
                        // Runs for every successful load, versioned or not, so WsServer and
                        // WssServer are always reset to "@" and EnableWebSocket is forced true.
                        // These values reach the file only when Save is called.
                        Settaggi.Versione = "3.5.0";
                        Settaggi.WsServer = "@";
                        Settaggi.WssServer = "@";
                        Settaggi.EnableWebSocket = true;
                        ret = false;
                    }
                    catch (Exception ex)
                    {
                        // A failure while reading, decrypting, deserializing or migrating goes to
                        // the debug output and is reported as true. If the failure came after
                        // deserialization, Settaggi has already been replaced.
                        System.Diagnostics.Debug.WriteLine(string.Format("Errore in caricamento dati: {0}", ex.Message));
                        ret = true;
                    }
                }
                else
                {
                    Settaggi.Versione = "3.5.0";
                    Settaggi.WsServer = "@";
                    Settaggi.WssServer = "@";
                    Settaggi.EnableWebSocket = true;
                }
            }
            catch
            {

            }
            return ret;
        }


    }

}
