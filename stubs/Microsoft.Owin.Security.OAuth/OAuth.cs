// Stand-in for Katana's OAuth authorization server (resource-owner password and refresh-token grants
// at the token endpoint) and bearer-token authentication (package Microsoft.Owin.Security.OAuth),
// written from the callers in this tree.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Security.Claims;
using System.Text;
using System.Threading.Tasks;
using Microsoft.Owin;
using Microsoft.Owin.Security;
using Microsoft.Owin.Security.Infrastructure;
using Microsoft.Owin.Security.OAuth;

namespace Microsoft.Owin.Security.OAuth
{
    public class OAuthAuthorizationServerOptions
    {
        public OAuthAuthorizationServerOptions()
        {
            AuthenticationType = "Bearer";
            AccessTokenExpireTimeSpan = TimeSpan.FromMinutes(20);
            Provider = new OAuthAuthorizationServerProvider();
        }

        public string AuthenticationType { get; set; }
        public bool AllowInsecureHttp { get; set; }
        public PathString TokenEndpointPath { get; set; }
        public TimeSpan AccessTokenExpireTimeSpan { get; set; }
        public OAuthAuthorizationServerProvider Provider { get; set; }
        public IAuthenticationTokenProvider RefreshTokenProvider { get; set; }
        public ISecureDataFormat<AuthenticationTicket> AccessTokenFormat { get; set; }
    }

    public abstract class BaseValidatingContext<TOptions>
    {
        protected BaseValidatingContext(IOwinContext context, TOptions options)
        {
            OwinContext = context;
            Options = options;
        }

        public IOwinContext OwinContext { get; private set; }
        public IOwinRequest Request { get { return OwinContext.Request; } }
        public TOptions Options { get; private set; }
        public bool IsValidated { get; private set; }
        public bool HasError { get; private set; }
        public string Error { get; private set; }
        public string ErrorDescription { get; private set; }

        public virtual bool Validated()
        {
            IsValidated = true;
            HasError = false;
            return true;
        }

        public void Rejected()
        {
            IsValidated = false;
            HasError = false;
        }

        public void SetError(string error)
        {
            SetError(error, null);
        }

        public void SetError(string error, string errorDescription)
        {
            Error = error;
            ErrorDescription = errorDescription;
            Rejected();
            HasError = true;
        }
    }

    public class OAuthValidateClientAuthenticationContext : BaseValidatingContext<OAuthAuthorizationServerOptions>
    {
        public OAuthValidateClientAuthenticationContext(IOwinContext context, OAuthAuthorizationServerOptions options, IReadableStringCollection parameters)
            : base(context, options)
        {
            Parameters = parameters;
        }

        public IReadableStringCollection Parameters { get; private set; }
        public string ClientId { get; private set; }

        public bool Validated(string clientId)
        {
            ClientId = clientId;
            return Validated();
        }

        /// <summary>client_id and client_secret from "Authorization: Basic".</summary>
        public bool TryGetBasicCredentials(out string clientId, out string clientSecret)
        {
            clientId = clientSecret = null;
            var authorization = Request.Headers.Get("Authorization");
            if (string.IsNullOrEmpty(authorization) || !authorization.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase))
                return false;
            try
            {
                var text = Encoding.UTF8.GetString(Convert.FromBase64String(authorization.Substring(6).Trim()));
                var index = text.IndexOf(':');
                if (index < 0) return false;
                clientId = text.Substring(0, index);
                clientSecret = text.Substring(index + 1);
                return clientId.Length > 0;
            }
            catch (FormatException)
            {
                return false;
            }
        }

        public bool TryGetFormCredentials(out string clientId, out string clientSecret)
        {
            clientId = Parameters.Get("client_id");
            clientSecret = Parameters.Get("client_secret");
            return !string.IsNullOrEmpty(clientId);
        }
    }

    public class OAuthGrantResourceOwnerCredentialsContext : BaseValidatingContext<OAuthAuthorizationServerOptions>
    {
        public OAuthGrantResourceOwnerCredentialsContext(IOwinContext context, OAuthAuthorizationServerOptions options,
            string clientId, string userName, string password, IList<string> scope)
            : base(context, options)
        {
            ClientId = clientId;
            UserName = userName;
            Password = password;
            Scope = scope;
        }

        public string ClientId { get; private set; }
        public string UserName { get; private set; }
        public string Password { get; private set; }
        public IList<string> Scope { get; private set; }
        public AuthenticationTicket Ticket { get; private set; }

        public bool Validated(ClaimsIdentity identity)
        {
            return Validated(new AuthenticationTicket(identity, new AuthenticationProperties()));
        }

        public bool Validated(AuthenticationTicket ticket)
        {
            Ticket = ticket;
            return Validated();
        }
    }

    public class OAuthGrantRefreshTokenContext : BaseValidatingContext<OAuthAuthorizationServerOptions>
    {
        public OAuthGrantRefreshTokenContext(IOwinContext context, OAuthAuthorizationServerOptions options, AuthenticationTicket ticket, string clientId)
            : base(context, options)
        {
            Ticket = ticket;
            ClientId = clientId;
        }

        public string ClientId { get; private set; }
        public AuthenticationTicket Ticket { get; private set; }

        public bool Validated(AuthenticationTicket ticket)
        {
            Ticket = ticket;
            return Validated();
        }
    }

    /// <summary>
    /// The decisions of the token endpoint. By default no client and no password is accepted, and a
    /// refresh token gets a new access token for the same ticket.
    /// </summary>
    public class OAuthAuthorizationServerProvider
    {
        public virtual Task ValidateClientAuthentication(OAuthValidateClientAuthenticationContext context)
        {
            return Task.FromResult(0);
        }

        public virtual Task GrantResourceOwnerCredentials(OAuthGrantResourceOwnerCredentialsContext context)
        {
            return Task.FromResult(0);
        }

        public virtual Task GrantRefreshToken(OAuthGrantRefreshTokenContext context)
        {
            context.Validated(context.Ticket);
            return Task.FromResult(0);
        }
    }

    internal sealed class OAuthAuthorizationServerMiddleware : OwinMiddleware
    {
        private readonly OAuthAuthorizationServerOptions _options;

        public OAuthAuthorizationServerMiddleware(OwinMiddleware next, OAuthAuthorizationServerOptions options) : base(next)
        {
            _options = options;
            if (_options.AccessTokenFormat == null) _options.AccessTokenFormat = new TicketDataFormat();
        }

        public override async Task Invoke(IOwinContext context)
        {
            var request = context.Request;
            var isEndpoint = request.PathBase.Add(request.Path) == _options.TokenEndpointPath || request.Path == _options.TokenEndpointPath;
            if (!isEndpoint || (!_options.AllowInsecureHttp && !request.IsSecure))
            {
                await Next.Invoke(context);
                return;
            }
            if (!string.Equals(request.Method, "POST", StringComparison.OrdinalIgnoreCase))
            {
                await WriteError(context, "invalid_request", null);
                return;
            }

            var form = await request.ReadFormAsync();
            var clientContext = new OAuthValidateClientAuthenticationContext(context, _options, form);
            await _options.Provider.ValidateClientAuthentication(clientContext);
            if (!clientContext.IsValidated)
            {
                await WriteError(context, clientContext.Error ?? "invalid_client", clientContext.ErrorDescription);
                return;
            }

            var now = DateTimeOffset.UtcNow;
            AuthenticationTicket ticket;
            var grantType = form.Get("grant_type");
            if (string.Equals(grantType, "password", StringComparison.Ordinal))
            {
                var scope = (form.Get("scope") ?? string.Empty).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries).ToList();
                var grant = new OAuthGrantResourceOwnerCredentialsContext(context, _options, clientContext.ClientId, form.Get("username"), form.Get("password"), scope);
                await _options.Provider.GrantResourceOwnerCredentials(grant);
                if (!grant.IsValidated)
                {
                    await WriteError(context, grant.Error ?? "invalid_grant", grant.ErrorDescription);
                    return;
                }
                ticket = grant.Ticket;
            }
            else if (string.Equals(grantType, "refresh_token", StringComparison.Ordinal) && _options.RefreshTokenProvider != null)
            {
                var receive = new AuthenticationTokenReceiveContext(context, _options.AccessTokenFormat, form.Get("refresh_token") ?? string.Empty);
                await _options.RefreshTokenProvider.ReceiveAsync(receive);
                var old = receive.Ticket;
                if (old == null || (old.Properties.ExpiresUtc.HasValue && old.Properties.ExpiresUtc.Value < now))
                {
                    await WriteError(context, "invalid_grant", null);
                    return;
                }
                var grant = new OAuthGrantRefreshTokenContext(context, _options, old, clientContext.ClientId);
                await _options.Provider.GrantRefreshToken(grant);
                if (!grant.IsValidated)
                {
                    await WriteError(context, grant.Error ?? "invalid_grant", grant.ErrorDescription);
                    return;
                }
                ticket = grant.Ticket;
            }
            else
            {
                await WriteError(context, "unsupported_grant_type", null);
                return;
            }

            var properties = new AuthenticationProperties(ticket.Properties.Dictionary)
            {
                IssuedUtc = now,
                ExpiresUtc = now.Add(_options.AccessTokenExpireTimeSpan)
            };
            var accessTicket = new AuthenticationTicket(ticket.Identity, properties);
            var accessToken = _options.AccessTokenFormat.Protect(accessTicket);
            string refreshToken = null;
            if (_options.RefreshTokenProvider != null)
            {
                var create = new AuthenticationTokenCreateContext(context, _options.AccessTokenFormat, accessTicket);
                await _options.RefreshTokenProvider.CreateAsync(create);
                refreshToken = create.Token;
            }

            var json = new StringBuilder();
            json.Append("{\"access_token\":").Append(JsonString(accessToken));
            json.Append(",\"token_type\":\"bearer\"");
            json.Append(",\"expires_in\":").Append(((long)_options.AccessTokenExpireTimeSpan.TotalSeconds).ToString(CultureInfo.InvariantCulture));
            if (refreshToken != null) json.Append(",\"refresh_token\":").Append(JsonString(refreshToken));
            json.Append('}');
            context.Response.StatusCode = 200;
            context.Response.ContentType = "application/json;charset=UTF-8";
            context.Response.Headers.Set("Cache-Control", "no-cache");
            await context.Response.WriteAsync(json.ToString());
        }

        private static Task WriteError(IOwinContext context, string error, string description)
        {
            var json = "{\"error\":" + JsonString(error) + (description == null ? "" : ",\"error_description\":" + JsonString(description)) + "}";
            context.Response.StatusCode = 400;
            context.Response.ContentType = "application/json;charset=UTF-8";
            context.Response.Headers.Set("Cache-Control", "no-cache");
            return context.Response.WriteAsync(json);
        }

        internal static string JsonString(string value)
        {
            var sb = new StringBuilder("\"");
            foreach (var c in value)
            {
                if (c == '"' || c == '\\') sb.Append('\\').Append(c);
                else if (c < ' ') sb.AppendFormat(CultureInfo.InvariantCulture, "\\u{0:x4}", (int)c);
                else sb.Append(c);
            }
            return sb.Append('"').ToString();
        }
    }

    public class OAuthBearerAuthenticationOptions
    {
        public OAuthBearerAuthenticationOptions()
        {
            AuthenticationType = "Bearer";
            Provider = new OAuthBearerAuthenticationProvider();
        }

        public string AuthenticationType { get; set; }
        public OAuthBearerAuthenticationProvider Provider { get; set; }
        public ISecureDataFormat<AuthenticationTicket> AccessTokenFormat { get; set; }
    }

    public class OAuthRequestTokenContext
    {
        public OAuthRequestTokenContext(IOwinContext context, string token)
        {
            OwinContext = context;
            Token = token;
        }

        public IOwinContext OwinContext { get; private set; }
        public IOwinRequest Request { get { return OwinContext.Request; } }
        public string Token { get; set; }
    }

    /// <summary>Lets the application find the token elsewhere than the Authorization header.</summary>
    public class OAuthBearerAuthenticationProvider
    {
        public virtual Task RequestToken(OAuthRequestTokenContext context)
        {
            return Task.FromResult(0);
        }
    }

    internal sealed class OAuthBearerAuthenticationMiddleware : OwinMiddleware
    {
        private readonly OAuthBearerAuthenticationOptions _options;

        public OAuthBearerAuthenticationMiddleware(OwinMiddleware next, OAuthBearerAuthenticationOptions options) : base(next)
        {
            _options = options;
            if (_options.AccessTokenFormat == null) _options.AccessTokenFormat = new TicketDataFormat();
        }

        public override async Task Invoke(IOwinContext context)
        {
            string token = null;
            var authorization = context.Request.Headers.Get("Authorization");
            if (!string.IsNullOrEmpty(authorization) && authorization.StartsWith("Bearer ", StringComparison.OrdinalIgnoreCase))
                token = authorization.Substring("Bearer ".Length).Trim();
            var requestToken = new OAuthRequestTokenContext(context, token);
            await _options.Provider.RequestToken(requestToken);
            token = requestToken.Token;

            if (!string.IsNullOrEmpty(token))
            {
                var ticket = _options.AccessTokenFormat.Unprotect(token);
                var expires = ticket == null ? null : ticket.Properties.ExpiresUtc;
                if (ticket != null && ticket.Identity != null && (!expires.HasValue || expires.Value >= DateTimeOffset.UtcNow))
                    context.Request.User = new ClaimsPrincipal(ticket.Identity);
            }

            // A 401 answer tells the client which scheme to use.
            context.Response.OnSendingHeaders(state =>
            {
                var response = (IOwinResponse)state;
                if (response.StatusCode == 401) response.Headers.Append("WWW-Authenticate", "Bearer");
            }, context.Response);
            await Next.Invoke(context);
        }
    }
}

namespace Owin
{
    public static class OAuthAuthorizationServerExtensions
    {
        public static IAppBuilder UseOAuthAuthorizationServer(this IAppBuilder app, OAuthAuthorizationServerOptions options)
        {
            if (options == null) throw new ArgumentNullException("options");
            return app.Use(typeof(OAuthAuthorizationServerMiddleware), options);
        }
    }

    public static class OAuthBearerAuthenticationExtensions
    {
        public static IAppBuilder UseOAuthBearerAuthentication(this IAppBuilder app, OAuthBearerAuthenticationOptions options)
        {
            if (options == null) throw new ArgumentNullException("options");
            return app.Use(typeof(OAuthBearerAuthenticationMiddleware), options);
        }
    }
}
