// Missing generated code (swagger-codegen client), written from its callers (087, 088): the settings of the API
// client - base path, default headers, api keys - and the ApiClient that sends the requests.
using System;
using System.Collections.Generic;
using RestSharp;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Client
{
    /// <summary>
    /// Represents a set of configuration settings
    /// </summary>
    public class Configuration
    {
        /// <summary>
        /// Base path of the log-storage API described by the specification.
        /// </summary>
        public const string DefaultBasePath = "https://log-storage.example/api/v1";

        /// <summary>
        /// Default creation of exceptions for a given method name and response object
        /// </summary>
        public static readonly ExceptionFactory DefaultExceptionFactory = (methodName, response) =>
        {
            int status = (int)response.StatusCode;
            if (status >= 400)
                return new ApiException(status, string.Format("Error calling {0}: {1}", methodName, response.Content), response.Content);
            if (status == 0)
                return new ApiException(status, string.Format("Error calling {0}: {1}", methodName, response.ErrorMessage), response.ErrorMessage);
            return null;
        };

        public Configuration() : this(null, null, null, DefaultBasePath)
        {
        }

        public Configuration(IDictionary<string, string> defaultHeader, IDictionary<string, string> apiKey, IDictionary<string, string> apiKeyPrefix, string basePath)
        {
            DefaultHeader = defaultHeader ?? new Dictionary<string, string>();
            ApiKey = apiKey ?? new Dictionary<string, string>();
            ApiKeyPrefix = apiKeyPrefix ?? new Dictionary<string, string>();
            if (string.IsNullOrWhiteSpace(basePath))
                throw new ArgumentException("The provided basePath is invalid.", "basePath");
            BasePath = basePath;
            ApiClient = new ApiClient(this);
        }

        /// <summary>Gets the base path of the API.</summary>
        public string BasePath { get; private set; }

        /// <summary>Gets the API client (its RestClient carries proxy and timeout).</summary>
        public ApiClient ApiClient { get; private set; }

        /// <summary>Headers sent with every request.</summary>
        public IDictionary<string, string> DefaultHeader { get; private set; }

        public IDictionary<string, string> ApiKey { get; private set; }

        public IDictionary<string, string> ApiKeyPrefix { get; private set; }
    }
}
