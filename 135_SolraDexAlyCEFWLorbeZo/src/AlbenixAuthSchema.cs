/*
 * Property bags for the authentication exchange: a nonce string, an access and refresh token pair
 * with its token type, and an error body whose four fields are all strings.
 */
namespace SolraDex.AlyCE.FW_LorbeZo.Models
{
    public class Nonce
    {
        public string nonce { get; set; }
    }

    public class AuthToken
    {
        public string accessToken { get; set; }
        public string refreshToken { get; set; }
        public string tokenType { get; set; }
    }

    public class AuthError
    {
        public string code { get; set; }
        public string error { get; set; }
        public string message { get; set; }
        public string timestamp { get; set; }
    }
}
