/*
 * Holds the load-balancer connection settings as mutable properties, each backed by a private
 * field. The constructor seeds every field with a local-loopback default, so a new instance is
 * usable without further setup. Callers override individual settings afterwards through the
 * properties.
 */
using NLog;

namespace QuaveVan
{
    public class LbConfiguration
    {
        public LbConfiguration()
        {
            this._serverIp = "127.0.0.1";
            this._serverPort = 9990;
            this._timeOutConnection = 30000;
            // Zero is the starting retry limit; how it is interpreted depends on the code that
            // reads it.
            this._retryMaxFindServer = 0;
            this._baseUri = "http://127.0.0.1:9090/";
            // No logger by default; it stays null until a caller assigns one through the Logger
            // property.
            this._logger = null;
        }

        private string _serverIp;
        private int _serverPort;
        private int _timeOutConnection;
        private int _retryMaxFindServer;
        private string _baseUri;
        private Logger _logger;

        public string ServerIp
        {
            get { return _serverIp; }

            // These setters, like all the others in this class, store the value exactly as given,
            // with no range or null checks.
            set { _serverIp = value; }
        }

        public int ServerPort
        {
            get
            {
                return _serverPort;
            }

            set
            {
                _serverPort = value;
            }
        }

        public int TimeOutConnection
        {
            get
            {
                return _timeOutConnection;
            }

            set
            {
                _timeOutConnection = value;
            }
        }

        public int RetryMaxFindServer
        {
            get
            {
                return _retryMaxFindServer;
            }

            set
            {
                _retryMaxFindServer = value;
            }
        }

        public string BaseUri
        {
            get
            {
                return _baseUri;
            }

            set
            {
                _baseUri = value;
            }
        }

        public Logger Logger
        {
            get
            {
                return _logger;
            }

            set
            {
                _logger = value;
            }
        }
    }
}
