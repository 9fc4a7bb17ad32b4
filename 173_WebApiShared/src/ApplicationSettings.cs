/*
 * Holds the web API's runtime settings and turns them into JSON. Because serialization is opt-in,
 * only members marked JsonProperty are written or read, so ServerIp, ServerPort, DbEnvPath and the
 * fixed paths and constants below never reach the file. The constructor fills in defaults that
 * depend on the machine, such as the domain and the root path. Json.NET builds objects through
 * that parameterless constructor, so any field missing from the JSON keeps those defaults. The
 * server endpoint is stored as one "host@port" string and read or written as two separate values
 * through the private split helpers.
 */
using Newtonsoft.Json;
using System;
using System.Linq;
using System.Net.NetworkInformation;
using System.Web;

namespace WebApi.Shared
{
    [JsonObject(MemberSerialization.OptIn)]
    public class ApplicationSettings
    {
        private string _versione = "1.0.0";
        private string _licenza = string.Empty;
        /// <summary>
        /// The endpoint is kept as host@port. The $HOSTNAME token is replaced by the machine name
        /// only when ServerIp is read, so the stored value keeps the token.
        /// </summary>
        private string _serverEp = "$HOSTNAME@9080";
        private bool _enableSSL = false;
        private string _domain = string.Empty;
        private string _dbAuthPath = string.Empty;
        private string _dbEnvPath = string.Empty;
        private bool _authJwtEnabled = false;
        private bool _authAdEnabled = false;
        private bool _authWfoEnabled = true;
        private bool _authO2Enabled = false;
        private bool _authBasicEnabled = true;
        private bool _enableCors = false;
        private string _corsDomains = "*";

        public ApplicationSettings()
        {
            // When the user's domain name equals the machine name the account is local, so "." is
            // used; otherwise the machine's DNS domain is taken.
            if (Environment.UserDomainName == Environment.MachineName)
            {
                _domain = ".";
            }
            else
            {
                _domain = IPGlobalProperties.GetIPGlobalProperties().DomainName;
            }

            // RootDir is read only when running inside an HTTP request; outside one the path stays
            // empty.
            if (HttpContext.Current != null)
            {
                _dbEnvPath = SolraDex.AlyCE.Shared.PathHelper.RootDir;
            }
            else
            {
                _dbEnvPath = string.Empty;
            }

            _dbAuthPath = @"Authentication\master\";
        }

        #region private utility methods SPLIT di $var@val
        /// <summary>
        /// Returns the pos-th '@'-separated piece: for "$HOSTNAME@9080", pos 0 gives "$HOSTNAME"
        /// and pos 1 gives "9080". Any failure, such as a null string or a pos past the last piece,
        /// yields an empty string.
        /// </summary>
        private string GetSplit(string val, short pos)
        {
            string ValRit = string.Empty;
            try
            {
                ValRit = val.Split('@')[pos];
            }
            catch (Exception)
            {
            }
            return ValRit;
        }

        /// <summary>
        /// Replaces the pos-th piece and joins the pieces again with '@': "srv@9080" with pos 1 and
        /// "8080" gives "srv@8080". The number of pieces never grows, so setting pos 1 on a string
        /// without '@' fails and returns empty, and the setters then store that empty string.
        /// </summary>
        private string SetSplit(string variable, string newval, short pos)
        {
            string ValRit = string.Empty;
            try
            {
                string[] ValArr = variable.Split('@');
                ValArr[pos] = newval;
                ValRit = ValArr.Aggregate((aggregate, s) => aggregate == string.Empty ? s : aggregate + "@" + s);
            }
            catch (Exception)
            {
            }
            return ValRit;
        }

        #endregion
        public string ToJson() => JsonConvert.SerializeObject(this);

        #region JsonProperties

        [JsonProperty("Versione")]
        public string Versione { get => _versione; set => _versione = value; }

        [JsonProperty("licenza")]
        public string Licenza { get => _licenza; set => _licenza = value; }

        /// <summary>
        /// The JSON name is the key looked up in saved files; renaming it would stop existing files
        /// from filling this value.
        /// </summary>
        [JsonProperty("SeverEp")]
        public string ServerEndPoint { get => _serverEp; set => _serverEp = value; }

        public string ServerIp
        {
            get
            {
                var val = GetSplit(_serverEp, 0);
                if (val.Equals("$HOSTNAME"))
                {
                    val = Environment.MachineName;
                }

                return val;
            }

            set
            {
                // Writes straight through to the stored endpoint, so assigning the machine name
                // here replaces the $HOSTNAME token in what is saved.
                var val = SetSplit(_serverEp, value, 0);
                _serverEp = val;
            }
        }

        public string ServerPort
        {
            get
            {
                return GetSplit(_serverEp, 1);
            }

            set
            {
                var val = SetSplit(_serverEp, value, 1);
                _serverEp = val;
            }
        }

        [JsonProperty("EnableSSL")]
        public bool EnableSSL { get => _enableSSL; set => _enableSSL = value; }

        [JsonProperty("Domain")]
        public string Domain { get => _domain; set => _domain = value; }

        [JsonProperty("dbAuthPath")]
        public string DbAuthPath { get => _dbAuthPath; set => _dbAuthPath = value; }

        public string DbEnvPath { get => _dbEnvPath; set => _dbEnvPath = value; }

        [JsonProperty("authJwtEnabled")]
        public bool AuthJwtEnabled { get => _authJwtEnabled; set => _authJwtEnabled = value; }

        [JsonProperty("authAdEnabled")]
        public bool AuthAdEnabled { get => _authAdEnabled; set => _authAdEnabled = value; }

        [JsonProperty("authWfoEnabled")]
        public bool AuthWfoEnabled { get => _authWfoEnabled; set => _authWfoEnabled = value; }

        [JsonProperty("authO2Enabled")]
        public bool AuthO2Enabled { get => _authO2Enabled; set => _authO2Enabled = value; }

        [JsonProperty("authBasicEnabled")]
        public bool AuthBasicEnabled { get => _authBasicEnabled; set => _authBasicEnabled = value; }


        [JsonProperty("enableCORS")]
        public bool EnableCors { get => _enableCors; set => _enableCors = value; }

        [JsonProperty("CorsDomains")]
        public string CorsDomains { get => _corsDomains; set => _corsDomains = value; }



        #endregion

        public string ApiBasePath => "/api";

        public string WfoBasePath => "/wfo";

        public string TokenEndpointBasePath => "/auth/token";

        public string ADTokenEndpointBasePath => "/auth_ad/token";

        public int SaltSize => 13;

        public string BearerCookieToken => "BearerToken";

        public TimeSpan TokenExpireTimeSpan => TimeSpan.FromHours(8);

        public TimeSpan RefreshTokenExpireTimeSpan => TimeSpan.FromDays(7);

        public string Duo_ikey => "<DUO_INTEGRATION_KEY>";

        public string Duo_skey => "<DUO_SECRET_KEY>";

        public string Duo_host => "<DUO_API_HOST>";

        public string DuoChalenge => "Duo";

        public string WfoTokenHeader => "wfo-token";

        public string WsO2TokenHeader => "X-JWT-Assertion";
    }
}
