using System;
using System.Security.Claims;
using System.Text;
using System.Threading.Tasks;
using Microsoft.Owin;
using Newtonsoft.Json.Linq;
using SolnoVio.Core.Authentication.Service;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.WsO2
{
    public class WsO2AuthenticationOptions
    {
        public WsO2AuthenticationOptions(WsO2AuthenticationServerProvider provider)
        {
            if (provider == null) throw new ArgumentNullException("provider");
            Provider = provider;
            AuthenticationType = "WsO2";
            TokenHeader = CServerConfig.Config.WsO2TokenHeader;
        }

        public WsO2AuthenticationServerProvider Provider { get; private set; }
        public string AuthenticationType { get; set; }
        public string TokenHeader { get; set; }
        public bool ValidateIssuer { get; set; }
        public string ValidIssuer { get; set; }
    }

    /// <summary>Maps the end user named in the API manager's JWT to the local account of that name.</summary>
    public class WsO2AuthenticationServerProvider
    {
        public const string EndUserClaim = "http://wso2.org/claims/enduser";

        private readonly IAuthenticationService _authService;

        public WsO2AuthenticationServerProvider(IAuthenticationService authService)
        {
            if (authService == null) throw new ArgumentNullException("authService");
            _authService = authService;
        }

        public virtual ClaimsIdentity Authenticate(JObject payload, string authenticationType)
        {
            var endUser = (string)payload[EndUserClaim];
            if (string.IsNullOrEmpty(endUser)) return null;
            // The API manager adds the tenant domain: "user@carbon.super".
            var at = endUser.LastIndexOf('@');
            var identity = _authService.FindIdentity(at > 0 ? endUser.Substring(0, at) : endUser, null);
            return identity == null ? null : identity.ToClaimsIdentity(authenticationType);
        }
    }

    /// <summary>
    /// Reads the JWT that the API manager in front of the host adds to each call (X-JWT-Assertion).
    /// The API manager is trusted: the token's issuer and expiry are checked, its signature is not,
    /// as no key of the API manager is configured here.
    /// </summary>
    public class WsO2AuthenticationMiddleware : OwinMiddleware
    {
        private readonly WsO2AuthenticationOptions _options;

        public WsO2AuthenticationMiddleware(OwinMiddleware next, WsO2AuthenticationOptions options) : base(next)
        {
            if (options == null) throw new ArgumentNullException("options");
            _options = options;
        }

        public override Task Invoke(IOwinContext context)
        {
            var token = context.Request.Headers.Get(_options.TokenHeader);
            var payload = string.IsNullOrEmpty(token) ? null : ReadPayload(token);
            if (payload != null && IsValid(payload))
            {
                var identity = _options.Provider.Authenticate(payload, _options.AuthenticationType);
                if (identity != null) context.Request.User = new ClaimsPrincipal(identity);
            }
            return Next.Invoke(context);
        }

        private bool IsValid(JObject payload)
        {
            if (_options.ValidateIssuer && !string.Equals((string)payload["iss"], _options.ValidIssuer, StringComparison.Ordinal))
                return false;
            var exp = payload["exp"];
            if (exp != null && exp.Type == JTokenType.Integer)
            {
                var expires = DateTimeOffset.FromUnixTimeSeconds((long)exp);
                if (expires < DateTimeOffset.UtcNow) return false;
            }
            return true;
        }

        private static JObject ReadPayload(string token)
        {
            var parts = token.Split('.');
            if (parts.Length < 2) return null;
            try
            {
                var s = parts[1].Replace('-', '+').Replace('_', '/');
                s += new string('=', (4 - s.Length % 4) % 4);
                return JObject.Parse(Encoding.UTF8.GetString(Convert.FromBase64String(s)));
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
}
