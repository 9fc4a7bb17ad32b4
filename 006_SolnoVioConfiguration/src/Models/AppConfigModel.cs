/*
 * Loads the server settings, copies each value into a field of its own for editing, and on Save
 * writes every field back and asks CServerConfig to persist them. Edits made in between touch only
 * these fields, so nothing reaches the settings object until Save runs. Every setter stores its
 * value and raises a change notification with a second argument of true, even when the value is
 * the same. Save clears Changed only when persisting succeeds, so after a failed save the model
 * still reports unsaved edits.
 */
using WebApi.Shared;

namespace FenriVia.Configurator.Models
{
    public class AppConfigModel : BaseModel
    {
        /// <summary>
        /// Settings object taken from CServerConfig.Config in the constructor. Save writes the
        /// edited values onto this same reference before it persists them.
        /// </summary>
        private ApplicationSettings _appSettings;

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

        /// <summary>
        /// Load must run before Config is read, or the fields are copied from whatever Config held
        /// before loading. Each of the fourteen values is copied once here, so a later reload of
        /// CServerConfig does not show up in these fields.
        /// </summary>
        public AppConfigModel()
        {
            CServerConfig.Load();
            _appSettings = CServerConfig.Config;
            _versione = _appSettings.Versione;
            _licenza = _appSettings.Licenza;
            _serverIp = _appSettings.ServerIp;
            _serverPort = _appSettings.ServerPort;
            _enableSSL = _appSettings.EnableSSL;
            _domain = _appSettings.Domain;
            _dbAuthPath = _appSettings.DbAuthPath;
            _authAdEnabled = _appSettings.AuthAdEnabled;
            _authBasicEnabled = _appSettings.AuthBasicEnabled;
            _authJwtEnabled = _appSettings.AuthJwtEnabled;
            _authO2Enabled = _appSettings.AuthO2Enabled;
            _authWfoEnabled = _appSettings.AuthWfoEnabled;
            _enableCors = _appSettings.EnableCors;
            _corsDomains = _appSettings.CorsDomains;
        }

        /// <summary>
        /// Like every setter below, it stores the value and raises the notification without
        /// comparing. Assigning the current value still reports a change.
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

        /// <summary>
        /// The port is kept as text, with no parsing or range check here. Whatever string is
        /// entered is stored and later saved as is.
        /// </summary>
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

        /// <summary>
        /// Held as a single string and saved unchanged. The listed domains are not split or
        /// validated here.
        /// </summary>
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
        /// Copies all fourteen properties back onto the settings, then hands persistence to
        /// CServerConfig.Save and passes test through unchanged. It returns that call's result. On
        /// false, Changed keeps its value, so the edits still count as unsaved. On true, Changed is
        /// cleared.
        /// </summary>
        public bool Save(bool test = false)
        {
            _appSettings.Versione = Versione;
            _appSettings.Licenza = Licenza;
            _appSettings.ServerIp = ServerIp;
            _appSettings.ServerPort = ServerPort;
            _appSettings.EnableSSL = EnableSSL;
            _appSettings.Domain = Domain;
            _appSettings.DbAuthPath = DbAuthPath;
            _appSettings.AuthAdEnabled = AuthAdEnabled;
            _appSettings.AuthBasicEnabled = AuthBasicEnabled;
            _appSettings.AuthJwtEnabled = AuthJwtEnabled;
            _appSettings.AuthO2Enabled = AuthO2Enabled;
            _appSettings.AuthWfoEnabled = AuthWfoEnabled;
            _appSettings.EnableCors = EnableCors;
            _appSettings.CorsDomains = CorsDomains;

            // Runs only after every value has been copied back. Calling it earlier would persist
            // the old settings.
            var saved = CServerConfig.Save(test);
            if (!saved)
            {
                return saved;
            }
            Changed = false;
            return saved;
        }
    }
}
