/*
 * Groups refresh token, access token and token type as settable strings.
 */
namespace SOLVEVIO
{
    public class TokenObject
    {
        public string refreshToken { get; set; }
        public string accessToken { get; set; }

        public string tokenType { get; set; }
    }
}
