namespace FenriVia.Configurator.Utilities
{
    using System;
    using FenriVia.Configurator.Properties;
    using FenriVia.Configurator.Repositories;
    using RestSharp;
    using RestSharp.Authenticators;
    using WebApi.Shared;

    /// <summary>
    /// Builds the REST client and requests for the web API's auth resources (SolnoVio's
    /// "/api/auth/..." routes) with the operator's credentials kept in the user settings.
    /// </summary>
    public static class RestHelper
    {
        /// <summary>Settings key of the web API user name.</summary>
        public const string WebApiUsernameKey = "useraccount";

        /// <summary>Settings key of the web API password.</summary>
        public const string WebApiPasswordKey = "userpassword";

        private const string AuthResourcePath = "/auth/";

        /// <summary>
        /// Address of the web API's auth resources from the service configuration (CServerConfig):
        /// scheme from EnableSSL, host and port from the server end point. A host that stands for
        /// every address of the machine is reached on localhost.
        /// </summary>
        public static string BaseUrl
        {
            get
            {
                var config = CServerConfig.Config;
                var host = config.ServerIp;
                if (string.IsNullOrEmpty(host) || host == "0.0.0.0" || host == "+" || host == "*")
                    host = "localhost";
                return string.Format("{0}://{1}:{2}{3}{4}",
                    config.EnableSSL ? "https" : "http", host, config.ServerPort, config.ApiBasePath, AuthResourcePath);
            }
        }

        public static IRestClient CreateClient()
        {
            var client = new RestClient(BaseUrl);
            client.Authenticator = new HttpBasicAuthenticator(
                Convert.ToString(Settings.Default[WebApiUsernameKey]),
                Convert.ToString(Settings.Default[WebApiPasswordKey]));
            return client;
        }

        /// <summary>
        /// A request that sends and accepts JSON only (the service answers in XML to a client that
        /// also accepts XML).
        /// </summary>
        public static IRestRequest CreateJsonRequest(string resource)
        {
            var request = new RestRequest(resource)
            {
                RequestFormat = DataFormat.Json,
                JsonSerializer = new RestSharp.Serialization.Json.JsonSerializer()
            };
            request.AddHeader("Accept", "application/json");
            return request;
        }

        /// <summary>
        /// A response other than the expected one: the service's message (or the transport error)
        /// becomes a ResponseException.
        /// </summary>
        public static void HandleException(IRestResponse response)
        {
            throw new ResponseException(response);
        }

        /// <summary>Keeps the credentials that the next clients send.</summary>
        public static void SetCredentials(string userName, string password)
        {
            Settings.Default[WebApiUsernameKey] = userName;
            Settings.Default[WebApiPasswordKey] = password;
            Settings.Default.Save();
        }
    }
}
