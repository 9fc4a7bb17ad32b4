using System;
using System.DirectoryServices.AccountManagement;
using System.Linq;
using System.Threading.Tasks;
using Microsoft.Owin.Security.OAuth;
using SolnoVio.Core.Authentication.Service;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.AD
{
    /// <summary>
    /// Token endpoint for directory accounts: the password is checked by the machine or the domain
    /// (Active Directory), and the claims are those of the local account of the same name.
    /// </summary>
    public class AdAuthorizationServerProvider : OAuthAuthorizationServerProvider
    {
        private readonly IAuthenticationService _authService;
        private readonly ContextType _contextType;
        private readonly string _name;

        public AdAuthorizationServerProvider(IAuthenticationService authService, ContextType contextType, string name)
        {
            if (authService == null) throw new ArgumentNullException("authService");
            _authService = authService;
            _contextType = contextType;
            _name = name;
        }

        public override Task ValidateClientAuthentication(OAuthValidateClientAuthenticationContext context)
        {
            context.Validated();
            return Task.FromResult(0);
        }

        public override Task GrantResourceOwnerCredentials(OAuthGrantResourceOwnerCredentialsContext context)
        {
            bool valid;
            using (var principalContext = new PrincipalContext(_contextType, _name))
                valid = !string.IsNullOrEmpty(context.UserName) && principalContext.ValidateCredentials(context.UserName, context.Password);
            if (!valid)
            {
                context.SetError("invalid_grant", "The user name or password is incorrect.");
                return Task.FromResult(0);
            }
            var identity = _authService.FindIdentity(context.UserName.ToLowerInvariant(), context.Scope.FirstOrDefault());
            if (identity == null)
            {
                if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("Directory user '{0}' has no web API account", context.UserName));
                context.SetError("invalid_grant", "The user is not enabled for the web API.");
                return Task.FromResult(0);
            }
            context.Validated(identity.ToClaimsIdentity(context.Options.AuthenticationType));
            return Task.FromResult(0);
        }
    }
}
