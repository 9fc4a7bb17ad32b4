/*
 * Holds strings in three classes: one nonce; refresh and access tokens with a type; and an id,
 * security token and app name.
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
    public string securityToken{ get; set; }
    public string appName{ get; set; }
}
