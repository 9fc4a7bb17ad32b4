using System;
using System.Collections.Concurrent;
using System.Linq;
using System.Threading.Tasks;
using Microsoft.Owin;
using Microsoft.Owin.Security;
using Microsoft.Owin.Security.Infrastructure;
using Microsoft.Owin.Security.OAuth;
using SolnoVio.Core.Authentication.Model;
using SolnoVio.Core.Authentication.Service;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure
{
    /// <summary>
    /// Token endpoint for local accounts: grant_type=password with the user name and password of the
    /// auth data; an optional scope names the environment whose claims go into the token.
    /// </summary>
    public class SimpleAuthorizationServerProvider : OAuthAuthorizationServerProvider
    {
        private readonly IAuthenticationService _authService;

        public SimpleAuthorizationServerProvider(IAuthenticationService authService)
        {
            if (authService == null) throw new ArgumentNullException("authService");
            _authService = authService;
        }

        /// <summary>Clients are not registered: any caller may ask for a token.</summary>
        public override Task ValidateClientAuthentication(OAuthValidateClientAuthenticationContext context)
        {
            string clientId, clientSecret;
            if (context.TryGetBasicCredentials(out clientId, out clientSecret) || context.TryGetFormCredentials(out clientId, out clientSecret))
                context.Validated(clientId);
            else
                context.Validated();
            return Task.FromResult(0);
        }

        public override Task GrantResourceOwnerCredentials(OAuthGrantResourceOwnerCredentialsContext context)
        {
            var identity = _authService.Authenticate(new Credentials(context.UserName, context.Password), context.Scope.FirstOrDefault());
            if (identity == null)
            {
                if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("Token refused for user '{0}'", context.UserName));
                context.SetError("invalid_grant", "The user name or password is incorrect.");
                return Task.FromResult(0);
            }
            context.Validated(identity.ToClaimsIdentity(context.Options.AuthenticationType));
            return Task.FromResult(0);
        }
    }

    /// <summary>
    /// Refresh tokens kept in memory; each one is used once and expires after the configured
    /// refresh time.
    /// </summary>
    public class SimpleAuthorizationRefreshTokenProvider : IAuthenticationTokenProvider
    {
        private static readonly ConcurrentDictionary<string, AuthenticationTicket> RefreshTokens = new ConcurrentDictionary<string, AuthenticationTicket>();

        public Task CreateAsync(AuthenticationTokenCreateContext context)
        {
            var token = Guid.NewGuid().ToString("n");
            var now = DateTimeOffset.UtcNow;
            var properties = new AuthenticationProperties(context.Ticket.Properties.Dictionary)
            {
                IssuedUtc = now,
                ExpiresUtc = now.Add(CServerConfig.Config.RefreshTokenExpireTimeSpan)
            };
            RefreshTokens[token] = new AuthenticationTicket(context.Ticket.Identity, properties);
            context.SetToken(token);
            return Task.FromResult(0);
        }

        public Task ReceiveAsync(AuthenticationTokenReceiveContext context)
        {
            AuthenticationTicket ticket;
            if (RefreshTokens.TryRemove(context.Token, out ticket)) context.SetTicket(ticket);
            return Task.FromResult(0);
        }
    }

    /// <summary>Looks for the bearer token in the given places when the Authorization header has none.</summary>
    public class OAuthTokenProvider : OAuthBearerAuthenticationProvider
    {
        private readonly Func<IOwinRequest, string>[] _locations;

        public OAuthTokenProvider(params Func<IOwinRequest, string>[] locations)
        {
            _locations = locations ?? new Func<IOwinRequest, string>[0];
        }

        public override Task RequestToken(OAuthRequestTokenContext context)
        {
            if (string.IsNullOrEmpty(context.Token))
            {
                context.Token = _locations.Select(location => location(context.Request)).FirstOrDefault(value => !string.IsNullOrEmpty(value));
            }
            return Task.FromResult(0);
        }
    }
}
