/*
 * Gives each proxy contract a settable options object for its requests.
 */
namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    public interface IWebApiClientAuthenticatedProxy
    {
        IWebApiClientOptions Options { get; set; }
    }
}
