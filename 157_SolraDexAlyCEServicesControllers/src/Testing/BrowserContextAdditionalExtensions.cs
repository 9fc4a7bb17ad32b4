/*
 * Adds a BrowserContext extension that sets basic-auth credentials and the Authorization-Scope
 * header together on a Nancy test request.
 */
using Nancy.Testing;
using RestSharp;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{
    public static class BrowserContextAdditionalExtensions
    {
        internal const string AuthorizationScopeHeaderKey = "Authorization-Scope";

        public static void BasicAuthAndScope(this BrowserContext browserContext, string username, string password, string scope)
        {
            browserContext.BasicAuth(username, password);
            browserContext.Header(AuthorizationScopeHeaderKey, scope);
        }
    }
}
