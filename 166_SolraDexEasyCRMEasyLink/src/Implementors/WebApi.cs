/*
 * Exposes one shared default factory for creating web API clients.
 */
using SolraDex.EasyCRM.EasyLink.Contracts;

namespace SolraDex.EasyCRM.EasyLink.Implementors
{
    public static class WebApi
    {
        public static IWebApiClientFactory DefaultClientFactory { get; } = new WebApiClientFactory();
    }
}
