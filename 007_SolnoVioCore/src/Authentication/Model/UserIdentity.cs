using System.Collections.Generic;
using System.Linq;
using System.Security.Claims;
using Newtonsoft.Json;
using WebApiNancyExtensions;

namespace SolnoVio.Core.Authentication.Model
{
    /// <summary>A signed-in account: its name and the claims read from the auth store.</summary>
    public class UserIdentity
    {
        public UserIdentity()
        {
            Claims = new List<Claim>();
        }

        public string Name { get; set; }

        public IList<Claim> Claims { get; private set; }

        /// <summary>The identity for an OWIN principal: the name claim followed by the stored claims.</summary>
        public ClaimsIdentity ToClaimsIdentity(string authenticationType)
        {
            var identity = new ClaimsIdentity(authenticationType);
            identity.AddClaim(new Claim(ClaimTypes.Name, Name ?? string.Empty));
            identity.AddClaims(Claims);
            return identity;
        }
    }

    /// <summary>User name and password of a sign-in.</summary>
    public class Credentials
    {
        public Credentials(string userName, string password)
        {
            UserName = userName;
            Password = password;
        }

        public string UserName { get; private set; }

        public string Password { get; private set; }
    }

    /// <summary>
    /// A WFO token: an account named by the token (a guid) whose claims carry the subscription id
    /// and the connection string of the WFO caller.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class WfoUser
    {
        public WfoUser(string token, string idSottoscrizione, string connectionString)
        {
            Token = token;
            IdSottoscrizione = idSottoscrizione;
            ConnectionString = connectionString;
        }

        public WfoUser(UserIdentity identity)
        {
            Token = identity.Name;
            IdSottoscrizione = Find(identity, WebApiCustomClaimsType.WfoIdSottoscrizione);
            ConnectionString = Find(identity, WebApiCustomClaimsType.WfoConnectionString);
        }

        [JsonProperty("token")]
        public string Token { get; private set; }

        [JsonProperty("idSottoscrizione")]
        public string IdSottoscrizione { get; private set; }

        [JsonProperty("connectionstring")]
        public string ConnectionString { get; private set; }

        private static string Find(UserIdentity identity, string type)
        {
            var claim = identity.Claims.FirstOrDefault(c => c.Type == type);
            return claim == null ? null : claim.Value;
        }

        public UserIdentity GetUserIdentity()
        {
            var identity = new UserIdentity { Name = Token };
            identity.Claims.Add(new Claim(WebApiCustomClaimsType.WfoUser, Token ?? string.Empty));
            identity.Claims.Add(new Claim(WebApiCustomClaimsType.WfoIdSottoscrizione, IdSottoscrizione ?? string.Empty));
            identity.Claims.Add(new Claim(WebApiCustomClaimsType.WfoConnectionString, ConnectionString ?? string.Empty));
            return identity;
        }

        public string ToJson()
        {
            return JsonConvert.SerializeObject(this);
        }
    }
}
