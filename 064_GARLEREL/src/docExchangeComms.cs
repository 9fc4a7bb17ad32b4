/*
 * Auth exchange shapes: a nonce, a refresh/access token pair with its type, and an id plus
 * security token for an app. There are no attributes, so the property names are the JSON keys.
 */
using Newtonsoft.Json;

    public class NonceObject
    {
        public string nonce { get; set; }
    }

    public class TokenObject
    {
        public string refreshToken { get; set; }
        public string accessToken { get; set; }
        public string tokenType { get; set; }
    }

    public class AuthObject
    {
        public string id { get; set; }

        public string securityToken { get; set; }

        public string appName { get; set; }
    }
