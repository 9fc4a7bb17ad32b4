using System;
using System.Security.Claims;
using System.Text;
using System.Threading.Tasks;
using Microsoft.Owin;
using SolnoVio.Core.Authentication.Model;
using SolnoVio.Core.Authentication.Service;

namespace SolnoVio.Core.Authentication.Infrastructure.Basic
{
    public class BasicAuthenticationOptions
    {
        public BasicAuthenticationOptions(BasicAuthenticationServerProvider provider)
        {
            if (provider == null) throw new ArgumentNullException("provider");
            Provider = provider;
            AuthenticationType = "Basic";
            Realm = "SolnoVio";
        }

        public BasicAuthenticationServerProvider Provider { get; private set; }
        public string AuthenticationType { get; set; }
        public string Realm { get; set; }
    }

    /// <summary>Checks the user name and password of "Authorization: Basic" against the auth data.</summary>
    public class BasicAuthenticationServerProvider
    {
        /// <summary>Header that names the environment (scope) whose claims the caller wants.</summary>
        public const string ScopeHeader = "Authorization-Scope";

        private readonly IAuthenticationService _authService;

        public BasicAuthenticationServerProvider(IAuthenticationService authService)
        {
            if (authService == null) throw new ArgumentNullException("authService");
            _authService = authService;
        }

        public virtual ClaimsIdentity Authenticate(string userName, string password, string scope, string authenticationType)
        {
            var identity = _authService.Authenticate(new Credentials(userName, password), scope);
            return identity == null ? null : identity.ToClaimsIdentity(authenticationType);
        }
    }

    /// <summary>
    /// Sets the request's user from valid Basic credentials; a request without them goes on
    /// unauthenticated, and a 401 answer asks for Basic credentials.
    /// </summary>
    public class BasicAuthenticationMiddleware : OwinMiddleware
    {
        private readonly BasicAuthenticationOptions _options;

        public BasicAuthenticationMiddleware(OwinMiddleware next, BasicAuthenticationOptions options) : base(next)
        {
            if (options == null) throw new ArgumentNullException("options");
            _options = options;
        }

        public override Task Invoke(IOwinContext context)
        {
            var authorization = context.Request.Headers.Get("Authorization");
            if (!string.IsNullOrEmpty(authorization) && authorization.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase))
            {
                string userName, password;
                if (TryDecode(authorization.Substring(6).Trim(), out userName, out password))
                {
                    var identity = _options.Provider.Authenticate(userName, password,
                        context.Request.Headers.Get(BasicAuthenticationServerProvider.ScopeHeader), _options.AuthenticationType);
                    if (identity != null) context.Request.User = new ClaimsPrincipal(identity);
                }
            }
            context.Response.OnSendingHeaders(state =>
            {
                var response = (IOwinResponse)state;
                if (response.StatusCode == 401)
                    response.Headers.Append("WWW-Authenticate", string.Format("Basic realm=\"{0}\"", _options.Realm));
            }, context.Response);
            return Next.Invoke(context);
        }

        private static bool TryDecode(string parameter, out string userName, out string password)
        {
            userName = password = null;
            try
            {
                var text = Encoding.UTF8.GetString(Convert.FromBase64String(parameter));
                var separator = text.IndexOf(':');
                if (separator < 0) return false;
                userName = text.Substring(0, separator);
                password = text.Substring(separator + 1);
                return true;
            }
            catch (FormatException)
            {
                return false;
            }
        }
    }
}
