/*
 * Declares the ways to get a connected client: from an existing token pair, from an API key, or
 * from a username and password. The token and key forms each come as a synchronous call and as an
 * asynchronous call with an extra checkKey flag; credentials are offered only asynchronously.
 */
using System;
using System.Threading.Tasks;

namespace SolraDex.EasyCRM.EasyLink.Contracts 
{
    public interface IWebApiClientFactory 
    {
        IWebApiClient ConnectByTokens(Uri webServiceAddress,
            string applicationName,
            string webApiVersion, string authToken, string refreshToken);
        Task<IWebApiClient> ConnectByTokens(Uri webServiceAddress,
            string applicationName, 
            string webApiVersion, string authToken, string refreshToken, bool checkKey);

        IWebApiClient ConnectByApiKey(Uri webServiceAddress,
            string applicationName,
            string webApiVersion,
            string apiKey);

        Task<IWebApiClient> ConnectByApiKey(Uri webServiceAddress,
            string applicationName,
            string webApiVersion,
            string apiKey, bool checkKey);
        Task<IWebApiClient> ConnectByCredentials(Uri webServiceAddress,
            string applicationName,
            string webApiVersion,
            string username, string password);
    }
}
