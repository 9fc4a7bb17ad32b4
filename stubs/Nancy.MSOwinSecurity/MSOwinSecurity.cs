// Stand-in for Nancy.MSOwinSecurity, written from its callers in this tree: the OWIN authentication
// manager and user ("server.User") of the request that Nancy runs.
using System.Security.Claims;
using Microsoft.Owin;
using Microsoft.Owin.Security;
using Nancy.Owin;

namespace Nancy.Security
{
    public static class MSOwinSecurityExtensions
    {
        /// <summary>Null when the request did not come through OWIN.</summary>
        public static IAuthenticationManager GetAuthenticationManager(this NancyContext context)
        {
            var environment = context.GetOwinEnvironment();
            return environment == null ? null : new OwinContext(environment).Authentication;
        }

        public static ClaimsPrincipal GetMSOwinUser(this NancyContext context)
        {
            var manager = context.GetAuthenticationManager();
            return manager == null ? null : manager.User;
        }
    }
}
