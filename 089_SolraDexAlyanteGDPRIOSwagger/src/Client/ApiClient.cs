// Missing generated code (swagger-codegen client), written from its callers (SubmitApi, DownloadApi, 088):
// builds the RestSharp request, sends it and turns the answer into objects.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using System.Xml.Serialization;
using Newtonsoft.Json;
using RestSharp;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Client
{
    /// <summary>
    /// API client is mainly responsible for making the HTTP call to the API backend.
    /// </summary>
    public class ApiClient
    {
        public ApiClient(Configuration config)
        {
            Configuration = config;
            RestClient = new RestClient(config.BasePath);
        }

        public Configuration Configuration { get; private set; }

        /// <summary>Gets or sets the RestClient (088 sets its Proxy).</summary>
        public RestClient RestClient { get; set; }

        private RestRequest PrepareRequest(string path, Method method, List<KeyValuePair<string, string>> queryParams, object postBody,
            Dictionary<string, string> headerParams, Dictionary<string, string> pathParams, string contentType)
        {
            var request = new RestRequest(path, method);

            foreach (var param in pathParams)
                request.AddUrlSegment(param.Key, param.Value);

            foreach (var param in Configuration.DefaultHeader)
                request.AddHeader(param.Key, param.Value);

            foreach (var param in headerParams)
                request.AddHeader(param.Key, param.Value);

            foreach (var param in queryParams)
                request.AddQueryParameter(param.Key, param.Value);

            if (postBody != null)
                request.AddParameter(contentType, postBody, ParameterType.RequestBody);

            return request;
        }

        public IRestResponse CallApi(string path, Method method, List<KeyValuePair<string, string>> queryParams, object postBody,
            Dictionary<string, string> headerParams, Dictionary<string, string> pathParams, string contentType)
        {
            var request = PrepareRequest(path, method, queryParams, postBody, headerParams, pathParams, contentType);
            return RestClient.Execute(request);
        }

        public Task<IRestResponse> CallApiAsync(string path, Method method, List<KeyValuePair<string, string>> queryParams, object postBody,
            Dictionary<string, string> headerParams, Dictionary<string, string> pathParams, string contentType)
        {
            var request = PrepareRequest(path, method, queryParams, postBody, headerParams, pathParams, contentType);
            return RestClient.ExecuteAsync(request);
        }

        /// <summary>
        /// The headers of a response by name; repeated headers are joined with commas.
        /// </summary>
        public static IDictionary<string, string> HeadersOf(IRestResponse response)
        {
            return response.Headers.GroupBy(h => h.Name).ToDictionary(g => g.Key, g => string.Join(", ", g.Select(h => Convert.ToString(h.Value))));
        }

        /// <summary>
        /// If parameter is DateTime, output in a formatted string (ISO 8601), else the object's string.
        /// </summary>
        public string ParameterToString(object obj)
        {
            if (obj is DateTime)
                return ((DateTime)obj).ToString("o", CultureInfo.InvariantCulture);
            return Convert.ToString(obj, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Serialize an object into XML when the content type names XML, else into JSON.
        /// </summary>
        public string Serialize(object obj, string contentType)
        {
            if (IsXml(contentType))
            {
                var serializer = new XmlSerializer(obj.GetType());
                using (var writer = new StringWriter(CultureInfo.InvariantCulture))
                {
                    serializer.Serialize(writer, obj);
                    return writer.ToString();
                }
            }
            return JsonConvert.SerializeObject(obj);
        }

        /// <summary>
        /// Deserialize the response content into the given type, by the content type of the response.
        /// </summary>
        public object Deserialize(IRestResponse response, Type type)
        {
            if (type == typeof(string) || type == typeof(object))
                return response.Content;

            if (IsXml(response.ContentType))
            {
                using (var reader = new StringReader(response.Content))
                    return new XmlSerializer(type).Deserialize(reader);
            }
            return JsonConvert.DeserializeObject(response.Content, type);
        }

        /// <summary>
        /// Select the Content-Type header's value from the given content-type array: JSON if present, else the first.
        /// </summary>
        public string SelectHeaderContentType(string[] contentTypes)
        {
            if (contentTypes.Length == 0)
                return "application/json";
            foreach (var contentType in contentTypes)
                if (contentType.ToLower().Contains("json"))
                    return contentType;
            return contentTypes[0];
        }

        private static bool IsXml(string contentType)
        {
            return contentType != null && contentType.ToLower().Contains("xml");
        }
    }
}
