// Missing generated code (swagger-codegen client), written from its caller (087): reads back one submitted log
// (GET /log/{uuid}) in the asked format.
using System;
using System.Collections.Generic;
using RestSharp;
using SolraDex.Alyante.GDPR.IO.Swagger.Client;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Api
{
    /// <summary>
    /// Represents a collection of functions to interact with the API endpoints
    /// </summary>
    public partial class DownloadApi : IApiAccessor
    {
        public DownloadApi(Configuration configuration = null)
        {
            Configuration = configuration ?? new Configuration();
            ExceptionFactory = Configuration.DefaultExceptionFactory;
        }

        public Configuration Configuration { get; set; }

        public ExceptionFactory ExceptionFactory { get; set; }

        public string GetBasePath()
        {
            return Configuration.ApiClient.RestClient.BaseUrl.ToString();
        }

        /// <summary>
        /// Get log by uuid: the log with the given identifier, sent on the given date, as text in the given format.
        /// </summary>
        /// <param name="uuid">log identifier</param>
        /// <param name="date">date the log was sent (yyyy-M-d)</param>
        /// <param name="format">xml or json</param>
        /// <param name="privateKey">key of the owner of the log</param>
        /// <returns>ApiResponse of Object (the log text)</returns>
        public ApiResponse<object> GetLogByUUIDWithHttpInfo(string uuid, string date, string format, string privateKey)
        {
            if (uuid == null)
                throw new ApiException(400, "Missing required parameter 'uuid' when calling DownloadApi->GetLogByUUID");
            if (date == null)
                throw new ApiException(400, "Missing required parameter 'date' when calling DownloadApi->GetLogByUUID");

            var client = Configuration.ApiClient;
            var pathParams = new Dictionary<string, string> { { "uuid", client.ParameterToString(uuid) } };
            var queryParams = new List<KeyValuePair<string, string>>();
            queryParams.Add(new KeyValuePair<string, string>("date", client.ParameterToString(date)));
            if (format != null) queryParams.Add(new KeyValuePair<string, string>("format", client.ParameterToString(format)));
            var headers = new Dictionary<string, string> { { "Accept", "application/xml, application/json" } };
            if (privateKey != null) headers.Add("X-Private-Key", client.ParameterToString(privateKey));

            IRestResponse response = client.CallApi("/log/{uuid}", Method.GET, queryParams, null, headers, pathParams, null);

            if (ExceptionFactory != null)
            {
                Exception exception = ExceptionFactory("GetLogByUUID", response);
                if (exception != null) throw exception;
            }

            return new ApiResponse<object>((int)response.StatusCode,
                ApiClient.HeadersOf(response),
                client.Deserialize(response, typeof(object)));
        }
    }
}
