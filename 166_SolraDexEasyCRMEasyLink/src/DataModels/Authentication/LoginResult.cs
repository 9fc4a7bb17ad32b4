/*
 * Login response: inherits the access token and expiry, and adds the token type, a result code, a
 * message and a refresh token, each bound to its JSON key.
 */
using Newtonsoft.Json;

namespace SolraDex.EasyCRM.EasyLink.DataModels.Authentication
{
    public class LoginResult : TokenResponse
    {
        [JsonProperty("token_type")]
        public string TokenType { get; set; }
        [JsonProperty("result")]
        public MessageCode Result { get; set; }
        [JsonProperty("message")]
        public string Message { get; set; }
        [JsonProperty("refresh_token")]
        public string RefreshToken { get; set; }
    }
}
