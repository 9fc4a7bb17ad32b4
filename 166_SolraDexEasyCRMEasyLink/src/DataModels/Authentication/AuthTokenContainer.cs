/*
 * Holds a token string and its mode; both are set by the constructor and can be changed
 * afterwards.
 */
namespace SolraDex.EasyCRM.EasyLink.DataModels.Authentication
{
    public class AuthTokenContainer : IAuthTokenContainer
    {
        public AuthTokenContainer(string authToken, AuthTokenMode authTokenMode)
        {
            AuthToken = authToken;
            AuthTokenMode = authTokenMode;
        }

        public string AuthToken { get; set; }
        public AuthTokenMode AuthTokenMode { get; set; }
    }
}
