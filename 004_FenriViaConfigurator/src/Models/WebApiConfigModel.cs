/*
 * Edits the web API server configuration held in the static CServerConfig.Config. The constructor
 * calls CServerConfig.Load and copies each Config value into a field. The properties change only
 * those fields and raise notifications. Save writes every field back into CServerConfig.Config,
 * then calls CServerConfig.Save with the test flag. Changed is cleared only when
 * CServerConfig.Save returns true. Config is static, so every instance reads and writes the same
 * object.
 */
namespace FenriVia.Configurator.Models
{
    using WebApi.Shared;

    public class WebApiConfigModel : BaseModel
    {
        private string _versione;
        private string _licenza;
        private string _serverIp;
        private string _serverPort;
        private bool _enableSSL;
        private string _domain;
        private string _dbAuthPath;
        private bool _authJwtEnabled;
        private bool _authAdEnabled;
        private bool _authWfoEnabled;
        private bool _authO2Enabled;
        private bool _authBasicEnabled;
        private bool _enableCors;
        private string _corsDomains;

        public WebApiConfigModel()
        {
            // Load runs before Config is read, so the fields take the values it just loaded.
            // Creating another instance loads them again.
            CServerConfig.Load();

            _versione = CServerConfig.Config.Versione;
            _licenza = CServerConfig.Config.Licenza;
            _serverIp = CServerConfig.Config.ServerIp;
            _serverPort = CServerConfig.Config.ServerPort;
            _enableSSL = CServerConfig.Config.EnableSSL;
            _domain = CServerConfig.Config.Domain;
            _dbAuthPath = CServerConfig.Config.DbAuthPath;
            _authAdEnabled = CServerConfig.Config.AuthAdEnabled;
            _authBasicEnabled = CServerConfig.Config.AuthBasicEnabled;
            _authJwtEnabled = CServerConfig.Config.AuthJwtEnabled;
            _authO2Enabled = CServerConfig.Config.AuthO2Enabled;
            _authWfoEnabled = CServerConfig.Config.AuthWfoEnabled;
            _enableCors = CServerConfig.Config.EnableCors;
            _corsDomains = CServerConfig.Config.CorsDomains;
        }

        /// <summary>
        /// Like the other setters here, this one has no equality check, so assigning the same value
        /// still notifies.
        /// </summary>
        public string Versione
        {
            get { return _versione; }
            set
            {
                _versione = value;
                OnPropertyChanged("Versione", true);
            }
        }

        public string Licenza
        {
            get { return _licenza; }
            set
            {
                _licenza = value;
                OnPropertyChanged("Licenza", true);
            }
        }

        public string ServerIp
        {
            get { return _serverIp; }
            set
            {
                _serverIp = value;
                OnPropertyChanged("ServerIp", true);
            }
        }

        public string ServerPort
        {
            get { return _serverPort; }
            set
            {
                _serverPort = value;
                OnPropertyChanged("ServerPort", true);
            }
        }

        public bool EnableSSL
        {
            get { return _enableSSL; }
            set
            {
                _enableSSL = value;
                OnPropertyChanged("EnableSSL", true);
            }
        }

        public string Domain
        {
            get { return _domain; }
            set
            {
                _domain = value;
                OnPropertyChanged("Domain", true);
            }
        }

        public string DbAuthPath
        {
            get { return _dbAuthPath; }
            set
            {
                _dbAuthPath = value;
                OnPropertyChanged("DbAuthPath", true);
            }
        }

        public bool AuthJwtEnabled
        {
            get { return _authJwtEnabled; }
            set
            {
                _authJwtEnabled = value;
                OnPropertyChanged("AuthJwtEnabled", true);
            }
        }

        public bool AuthAdEnabled
        {
            get { return _authAdEnabled; }
            set
            {
                _authAdEnabled = value;
                OnPropertyChanged("AuthAdEnabled", true);
            }
        }

        public bool AuthWfoEnabled
        {
            get { return _authWfoEnabled; }
            set
            {
                _authWfoEnabled = value;
                OnPropertyChanged("AuthWfoEnabled", true);
            }
        }

        public bool AuthO2Enabled
        {
            get { return _authO2Enabled; }
            set
            {
                _authO2Enabled = value;
                OnPropertyChanged("AuthO2Enabled", true);
            }
        }

        public bool AuthBasicEnabled
        {
            get { return _authBasicEnabled; }
            set
            {
                _authBasicEnabled = value;
                OnPropertyChanged("AuthBasicEnabled", true);
            }
        }

        public bool EnableCors
        {
            get { return _enableCors; }
            set
            {
                _enableCors = value;
                OnPropertyChanged("EnableCors", true);
            }
        }

        public string CorsDomains
        {
            get { return _corsDomains; }
            set
            {
                _corsDomains = value;
                OnPropertyChanged("CorsDomains", true);
            }
        }

        /// <summary>
        /// The test flag is passed straight to CServerConfig.Save. Its effect depends on that
        /// method.
        /// </summary>
        public bool Save(bool test = false)
        {
            // The shared Config object is overwritten before persisting. If CServerConfig.Save
            // fails, the in-memory Config still holds the edited values.
            CServerConfig.Config.Versione = Versione;
            CServerConfig.Config.Licenza = Licenza;
            CServerConfig.Config.ServerIp = ServerIp;
            CServerConfig.Config.ServerPort = ServerPort;
            CServerConfig.Config.EnableSSL = EnableSSL;
            CServerConfig.Config.Domain = Domain;
            CServerConfig.Config.DbAuthPath = DbAuthPath;
            CServerConfig.Config.AuthAdEnabled = AuthAdEnabled;
            CServerConfig.Config.AuthBasicEnabled = AuthBasicEnabled;
            CServerConfig.Config.AuthJwtEnabled = AuthJwtEnabled;
            CServerConfig.Config.AuthO2Enabled = AuthO2Enabled;
            CServerConfig.Config.AuthWfoEnabled = AuthWfoEnabled;
            CServerConfig.Config.EnableCors = EnableCors;
            CServerConfig.Config.CorsDomains = CorsDomains;

            // A false result returns early and leaves Changed unchanged.
            bool res = CServerConfig.Save(test);
            if (!res)
                return res;

            Changed = false;
            return res;
        }
    }
}
