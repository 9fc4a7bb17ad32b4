using System;
using System.Security.Claims;
using System.Threading.Tasks;
using Microsoft.Owin;
using SolnoVio.Core.Authentication.Service;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.Wfo
{
    public class WfoAuthenticationOptions
    {
        public WfoAuthenticationOptions(WfoAuthenticationServerProvider provider)
        {
            if (provider == null) throw new ArgumentNullException("provider");
            Provider = provider;
            AuthenticationType = "Wfo";
            TokenHeader = CServerConfig.Config.WfoTokenHeader;
        }

        public WfoAuthenticationServerProvider Provider { get; private set; }
        public string AuthenticationType { get; set; }
        public string TokenHeader { get; set; }
    }

    /// <summary>Finds the WFO account of a token (registered with PUT /wfo/auth/{token}).</summary>
    public class WfoAuthenticationServerProvider
    {
        private readonly IAuthenticationService _authService;

        public WfoAuthenticationServerProvider(IAuthenticationService authService)
        {
            if (authService == null) throw new ArgumentNullException("authService");
            _authService = authService;
        }

        public virtual ClaimsIdentity Authenticate(string token, string authenticationType)
        {
            Guid guid;
            if (!Guid.TryParse(token, out guid)) return null;
            var identity = _authService.FindIdentity(guid.ToString(), null);
            return identity == null ? null : identity.ToClaimsIdentity(authenticationType);
        }
    }

    /// <summary>Sets the request's user from the WFO token header when the token is known.</summary>
    public class WfoAuthenticationMiddleware : OwinMiddleware
    {
        private readonly WfoAuthenticationOptions _options;

        public WfoAuthenticationMiddleware(OwinMiddleware next, WfoAuthenticationOptions options) : base(next)
        {
            if (options == null) throw new ArgumentNullException("options");
            _options = options;
        }

        public override Task Invoke(IOwinContext context)
        {
            var token = context.Request.Headers.Get(_options.TokenHeader);
            if (!string.IsNullOrEmpty(token))
            {
                var identity = _options.Provider.Authenticate(token.Trim(), _options.AuthenticationType);
                if (identity != null) context.Request.User = new ClaimsPrincipal(identity);
            }
            return Next.Invoke(context);
        }
    }
}
