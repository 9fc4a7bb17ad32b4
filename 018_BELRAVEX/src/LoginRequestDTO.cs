/*
 * Holds the values a caller supplies for a login and exposes them to COM through _LoginRequestDTO:
 * service version, company id, correlation and request ids, and the albenixId. The properties
 * store and return values unchanged, and the constructor starts every field as an empty string.
 */
using BELRAVEX.Serialization;

namespace BELRAVEX
{
    /// <summary>
    /// Represents Login request
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class LoginRequestDTO : _LoginRequestDTO
    {
        private string _versioneservizio;
        private string _aziendaId;
        /// <summary>
        /// The same correlation and request id pair appears on LoginResponseDTO and ReqObject.
        /// </summary>
        private string _idCorrelation;
        private string _idRequest;
        /// <summary>
        /// albenixId also appears on AuthObject and LoginResponseDTO.
        /// </summary>
        private string _albenixId;

        /// <summary>
        /// Represents api version
        /// </summary>
        public string versioneservizio
        {
            get
            {
                return _versioneservizio;
            }
            set
            {
                // The value is stored as given; no version format is checked here.
                _versioneservizio = value;
            }
        }

        /// <summary>
        /// Represents company ID
        /// </summary>
        public string aziendaId
        {
            get
            {
                return _aziendaId;
            }
            set
            {
                _aziendaId = value;
            }
        }

        /// <summary>
        /// Request correlation ID
        /// </summary>
        public string idCorrelation
        {
            get
            {
                return _idCorrelation;
            }
            set
            {
                _idCorrelation = value;
            }
        }

        /// <summary>
        /// Request ID
        /// </summary>
        public string idRequest
        {
            get
            {
                return _idRequest;
            }
            set
            {
                _idRequest = value;
            }
        }

        /// <summary>
        /// Represents payments owner ABI
        /// </summary>
        public string albenixId
        {
            get
            {
                return _albenixId;
            }
            set
            {
                _albenixId = value;
            }
        }

        /// <summary>
        /// Create a login request with default values
        /// </summary>
        public LoginRequestDTO()
        {
            // With empty defaults, a COM client that sets only some properties reads empty
            // strings, not null, for the others.
            _versioneservizio = "";
            _aziendaId = "";
            _idCorrelation = "";
            _idRequest = "";
            _albenixId = "";
        }
    }
}
