/*
 * Exchanges an API key for an auth token, which is what the Companies methods take as authToken.
 * Before connecting, it sets two pieces of process-wide state: the allowed TLS versions, and the
 * handler factory assigned to HttpUtils.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading.Tasks;
using System.Net.Http;
using SolraDex.EasyCRM.EasyLink.Utils;
using SolraDex.EasyCRM.EasyLink.Contracts;
using static SolraDex.EasyCRM.EasyLink.Implementors.WebApi;

namespace DorviTia
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("d3a4291f-203b-46ce-8cba-04b4ed6ef719")]

    public class Inizialize : IInizialize
    {
        public IInizializeResponse ConnectByApiKey(string apiKey)
        {
            IInizializeResponse response = new InizializeResponse();
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls11 | System.Net.SecurityProtocolType.Tls12;
            try
            {
                var client = WebApiConnectByApiKey(apiKey).GetAwaiter().GetResult();
                Logger.Log.Info("ConnectByApiKey: AuthToken: " + (string.IsNullOrEmpty(client.AuthToken) ? "<empty>" : "***"));
                // Only an exactly empty token gives Status 2, while the log line above treats null
                // and empty alike.
                if (client.AuthToken != "")
                {
                    response.Status = 0;
                    response.Data = client.AuthToken;
                }
                else
                {
                    response.Status = 2;
                }
            }
            catch (Exception ex)
            {
                response.Status = 1;
                response.Message = ex.Message;
            }

            return response;
        }

        private async Task<IWebApiClient> WebApiConnectByApiKey(string apiKey)
        {
            HttpUtils.HttpClientHandlerFactory = GetHttpClientHandlerFactory();
            return await DefaultClientFactory.ConnectByApiKey(Globals.WebServiceAddress, Globals.ApplicationName, Globals.WebApiVersion, apiKey, true);
        }
        private static Func<HttpClientHandler> GetHttpClientHandlerFactory()
        {
            // Each call yields a fresh handler that does not follow redirects, so a redirect
            // response is handed back to the client instead of being followed.
            return () => new HttpClientHandler
            {
                AllowAutoRedirect = false
            };
        }
    }
}
