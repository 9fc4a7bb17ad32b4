/*
 * Sends requests to the Dramelia REST API through RestSharp, with the base URL and key taken from
 * environment variables when set and from constants otherwise. EntityProfile sends a GET with the
 * key and subject id as parameters, while EntitySearch POSTs a JSON body built by Bodytext and
 * sends the key as a header. Both return the deserialized data on HTTP 200. On any other status
 * they parse the body as ResponseError and attach it to the result, or throw when the body is
 * empty.
 */
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Data.SqlClient;
using System.Net;
using System.Runtime.InteropServices;


namespace JalneTec
{
    public class DrameliaService : IDrameliaService
    {

        private const string DrameliaUrl = "https://api.dramelia.com/drameliaApi/v1";
        private const string TestApiKey = "YOUR_TEST_API_KEY";

        private const string ApiKey = "YOUR_API_KEY";

        /// <summary>The key sent: JALNETEC_DRAMELIA_APIKEY where set, else ApiKey.</summary>
        private readonly string apiKey = Environment.GetEnvironmentVariable("JALNETEC_DRAMELIA_APIKEY") ?? ApiKey;



        private const string ApiKeyParam = "apikey";
        private const string SearchTextParam = "testoricerca";
        private const string SearchFilterParam = "filtroricerca";
        private const string ExcludeCCFilterParam = "filtroescludicc";

        /// <summary>
        /// Name of the query parameter that carries the subject id, not an id value itself.
        /// </summary>
        private const string SubjectId = "id_soggetto";

        public DrameliaService()
        {
            DrameliaClient = new RestClient();
            DrameliaClient.BaseUrl = new Uri(Environment.GetEnvironmentVariable("JALNETEC_DRAMELIA_URI") ?? DrameliaUrl);
            // ServicePointManager is process-wide, so this assignment affects every HTTP call in
            // the process, not just this client.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
        }

        /// <summary>
        /// Set once in the constructor; internal, so code in the same assembly can read it.
        /// </summary>
        internal RestClient DrameliaClient { get; private set; }

        /// <summary>
        /// Calls the Entity Profile resource
        /// </summary>
        /// <param name="subjectId">Dramelia subject ID</param>
        public EntityProfileResult EntityProfile(string subjectId)
        {
            // Empty ids are rejected too, both cases with ArgumentNullException.
            if (string.IsNullOrEmpty(subjectId)) throw new ArgumentNullException("subjectId");

            var request = new RestRequest("entityProfile/live", Method.GET);
            request.AddHeader("Content-Type", "application/json; charset=utf-8");


            // On a GET, RestSharp puts these parameters in the query string, e.g.
            // ?apikey=…&id_soggetto=123 for subject id 123.
            request.AddParameter(ApiKeyParam, apiKey);
            request.AddParameter(SubjectId, subjectId);
            var response = DrameliaClient.Execute<EntityProfileResult>(request);

            var result = response.Data;

            // Only 200 counts as success; a 201 or 204 would take the error path below.
            if (response.StatusCode == HttpStatusCode.OK) return result;

            var content = response.Content;
            if (string.IsNullOrEmpty(content))
            {
                // With no body to parse as ResponseError, the status, resource and base URL go
                // into the exception message instead.
                var message = string.Format("StatusCode {0}: Expected NOT NULL Content calling resource {1} of URL {2}", response.StatusCode, request.Resource, DrameliaClient.BaseUrl);
                throw new InvalidOperationException(message);
            }

            // Data is filled by RestSharp's deserializer, which can leave it null on an error
            // status, so an empty result is created to carry ResponseError.
            var errorObject = JsonConvert.DeserializeObject<ResponseError>(content);
            if (result == null) result = new EntityProfileResult();
            result.ResponseError = errorObject;
            return result;
        }

        /// <summary>
        /// Builds the anonymous object serialized as the search body. The filter is compared by its
        /// enum name text, so only PEOPLE_ONLY changes the default list, e.g. giving
        /// {subject_type:["PERSON"], search_string:"acme"}. Null and any other value keep the three
        /// company types.
        /// </summary>
        public Object Bodytext(string searchText, EntitySearchFilterType? entitySearchFilterType)
        {

            List<string> subject_types = new List<string>() { "INDIVIDUAL_COMPANY", "COMPANY", "FOREIGN" };

            if (entitySearchFilterType != null)
            {
                if (Convert.ToString(entitySearchFilterType) == "PEOPLE_ONLY")
                {
                    subject_types = new List<string>() { "PERSON" };
                }
            }

           
            

            // The property names become the JSON keys, so renaming them changes the request body.
            return new { subject_type= subject_types, search_string= searchText };
        }


        /// <summary>
        /// Calls the Advanced Entity Search resource
        /// </summary>
        /// <param name="searchText">The string to be searched by Dramelia</param>
        /// <param name="entitySearchFilterType">Optional entity search filter</param>
        public AdvancedEntitySearchResult EntitySearch(
            string searchText,
            EntitySearchFilterType? entitySearchFilterType,
            bool? excludeCC)
        {
            // Empty search text is rejected before any request is built.
            if (string.IsNullOrEmpty(searchText)) throw new ArgumentNullException("searchText");

            var request = new RestRequest("entitySearch/advanced", Method.POST);
            request.AddHeader("Content-Type", "application/json; charset=utf-8");
            // Unlike in EntityProfile, the key travels as a request header rather than as a
            // parameter.
            request.AddHeader(ApiKeyParam, apiKey);
            request.RequestFormat = DataFormat.Json;
            var body = Bodytext( searchText, entitySearchFilterType);
            request.AddJsonBody(body);
          

            var response = DrameliaClient.Execute<AdvancedEntitySearchResult>(request);
          
            var result = response.Data;

            if (response.StatusCode == HttpStatusCode.OK) return result;

            var content = response.Content;
            if (string.IsNullOrEmpty(content))
            {
                var message =
                    string.Format("StatusCode {0}: Expected NOT NULL Content calling resource {1} of URL {2}",
                        response.StatusCode,
                        request.Resource, DrameliaClient.BaseUrl);
                throw new InvalidOperationException(message);
            }

            // A non-200 reply with a body is read as ResponseError and attached, keeping whatever
            // Data RestSharp managed to deserialize.
            var errorObject = JsonConvert.DeserializeObject<ResponseError>(content);
            if (result == null) result = new AdvancedEntitySearchResult();
            result.ResponseError = errorObject;
            return result;
        }
    }
}
