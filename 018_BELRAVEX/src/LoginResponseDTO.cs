/*
 * Holds what a login returns and exposes it to COM through _LoginResponseDTO: access and refresh
 * tokens, a separate security token, the albenixId, and the correlation and request ids. Unlike
 * the request types it has no constructor, so every property stays null until it is assigned.
 */
using BELRAVEX.Serialization;
namespace BELRAVEX
{
    /// <summary>
    /// Represents login response
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class LoginResponseDTO : _LoginResponseDTO
    {
        /// <summary>
        /// The access and refresh tokens mirror the matching fields of TokenObject, without its
        /// tokenType.
        /// </summary>
        private string _accessToken;
        private string _refreshToken;
        /// <summary>
        /// This token is kept apart from the access and refresh tokens; AuthObject carries a field
        /// named securityToken.
        /// </summary>
        private string _token;
        private string _albenixId;
        /// <summary>
        /// This is the same id pair as on LoginRequestDTO, so the values sent can be compared with
        /// the values returned.
        /// </summary>
        private string _idCorrelation;
        private string _idRequest;

        /// <summary>
        /// Represents access token
        /// </summary>
        public string accessToken
        {
            get
            {
                return _accessToken;
            }
            set
            {
                _accessToken = value;
            }
        }

        /// <summary>
        /// Represents refresh token
        /// </summary>
        public string refreshToken
        {
            get
            {
                return _refreshToken;
            }
            set
            {
                _refreshToken = value;
            }
        }

        /// <summary>
        /// Represents security token
        /// </summary>
        public string token
        {
            get
            {
                return _token;
            }
            set
            {
                _token = value;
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
    }
}
