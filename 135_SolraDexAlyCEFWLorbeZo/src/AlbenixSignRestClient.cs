/*
 * Wraps an HTTP JSON signing service. Auth obtains a bearer token through a nonce-and-digest
 * exchange and stores it in the instance. Every later call formats a URL from the configured read,
 * write or auth base address, sends it through one of three request helpers and deserializes the
 * JSON body with Newtonsoft.Json. ManageRequest attaches the stored token, ManageRequestAuth takes
 * a token argument and serves only the login calls, and ManageGetRequestStream takes its token
 * from the caller and returns the body as a buffered stream. All three turn failures into
 * AlbenixRestException, with the text built by parseAlbenixErrorResponse; until Auth succeeds,
 * requests go out without an Authorization header.
 */
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Security.Cryptography;
using System.Collections.Generic;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.FW_LorbeZo.Exceptions;

namespace SolraDex.AlyCE.FW_LorbeZo
{
    public class AlbenixSignRestClient
    {
        /// <summary>
        /// Supplies the base addresses (Endpoint_auth, Endpoint_read, Endpoint_write), the app
        /// headers and the user agent for every request; it is kept as given and never replaced.
        /// </summary>
        private AlbenixServiceConf _configuration;

        /// <summary>
        /// Static, so every instance writes to one logger taken from FrameworkServices when the
        /// type is initialized.
        /// </summary>
        public static ILogManager _logger = FrameworkServices.Logger;

        /// <summary>
        /// URL templates for String.Format: {0} is a base address from the configuration and {1} a
        /// document, status or type id; e.g. base B and id 42 give B/v1/documents/42.
        /// </summary>
        protected const string EndPointCCTSend = "{0}/v1/cct/send";

        protected const string EndPointDocumentStatuses = "{0}/v1/documentStatuses";
        protected const string EndPointDocumentStatusDetail = "{0}/v1/documentStatuses/{1}";

        protected const string EndPointDocumentTypes = "{0}/v1/documentTypes";
        protected const string EndPointDocumentTypesInUse = "{0}/v1/documentTypes/inUse";
        protected const string EndPointDocumentTypeDetail = "{0}/v1/documentTypes/{1}";

        protected const string EndPointDocuments = "{0}/v1/documents";
        protected const string EndPointSearch = "{0}/v1/documents/search";
        protected const string EndPointDocument = "{0}/v1/documents/{1}";
        protected const string EndPointDownloadBase64 = "{0}/v1/documents/{1}/download";
        protected const string EndPointDownloadDocument = "{0}/v1/documents/{1}/download/file";

        protected const string EndPointSignatureTypes = "{0}/v1/signature/types";
        /// <summary>
        /// Bearer token written by Auth and read by ManageRequest on each call; null until Auth
        /// runs, and set back to null if a token response carries no accessToken.
        /// </summary>
        private String _authToken = null;

        public AlbenixSignRestClient(AlbenixServiceConf configuration)
        {
            this._configuration = configuration;
        }

        /// <summary>
        /// Authentication
        /// </summary>
        public String Auth(String username, String password)
        {
            // Both login URLs append v2 paths to the auth base address, while the data calls
            // append v1 paths to the read or write base.
            String nonceUrl = _configuration.Endpoint_auth + "/v2/nonces";
            String tokenUrl = _configuration.Endpoint_auth + "/v2/tokens";

            //NONCE
            String responseStringNonce = ManageRequestAuth(nonceUrl, null, new SolraDex.AlyCE.FW_LorbeZo.Models.NoncesRequest() { id = username }, "POST");
            _logger.Debug("AlbenixSignRestClient nonces response {0}", responseStringNonce);
            // The nonce response must deserialize into Nonce; its nonce value is fed into the
            // second hash below, so the digest depends on the value the server has just issued.
            var nonce = JsonConvert.DeserializeObject<SolraDex.AlyCE.FW_LorbeZo.Models.Nonce>(responseStringNonce);

            //TOKEN
            //ADD digest into tokenRequest
            String psw = this.generateDigest(Encoding.UTF8.GetBytes(username.ToLower() + password));
            // Two rounds of hex SHA-256: first over the lower-cased username followed by the
            // password, then over that 64-character hex text followed by the nonce; e.g. user
            // "Ann" with password "pw" hashes "annpw", and that hash plus the nonce is hashed
            // again. Only this digest, never the password, is sent.
            String digest = this.generateDigest(Encoding.UTF8.GetBytes(psw + nonce.nonce));
            // A null token means the token request carries no Authorization header; its body holds
            // the username and the digest.
            String responseStringToken = ManageRequestAuth(tokenUrl, null, new SolraDex.AlyCE.FW_LorbeZo.Models.TokensRequest() { id = username, digest = digest }, "POST");
            _logger.Debug("AlbenixSignRestClient tokens response received");

            var jsObj = JsonConvert.DeserializeObject<JObject>(responseStringToken);
            // SelectToken returns null when accessToken is absent, which leaves _authToken null so
            // later requests are sent without a bearer header.
            _authToken = (string)jsObj.SelectToken("accessToken");
            _logger.Debug("AlbenixSignRestClient token received= {0}", !string.IsNullOrEmpty(_authToken));
            // Returned as well as stored; the Login methods in SignService rely only on the stored
            // copy.
            return _authToken;

        }

        public SolraDex.AlyCE.FW_LorbeZo.Responses.SyncSignatureResponse SyncSignature(SolraDex.AlyCE.FW_LorbeZo.Requests.SyncSignatureRequest wsParams)
        {
            // Posts the request object as JSON with null properties dropped to the write base
            // address; the reply must match SyncSignatureResponse.
            String _requestUrl = this._configuration.Endpoint_write + "/v1/rpc/upload/sync";
            var responseString = ManageRequest(_requestUrl, wsParams, "POST");
            return JsonConvert.DeserializeObject<SolraDex.AlyCE.FW_LorbeZo.Responses.SyncSignatureResponse>(responseString);
        }

        public SolraDex.AlyCE.FW_LorbeZo.Responses.AsyncSignatureResponse AsyncSignature(String authToken, SolraDex.AlyCE.FW_LorbeZo.Requests.AsyncSignatureRequest wsParams)
        {
            // Same flow as SyncSignature on the async path; the Authorization header comes from
            // the token stored by Auth.
            String _requestUrl = this._configuration.Endpoint_write + "/v1/rpc/upload/async";
            var responseString = ManageRequest(_requestUrl, wsParams, "POST");
            return JsonConvert.DeserializeObject<SolraDex.AlyCE.FW_LorbeZo.Responses.AsyncSignatureResponse>(responseString);
        }

        public SolraDex.AlyCE.FW_LorbeZo.Responses.DocumentResponse StartJob(String authToken, SolraDex.AlyCE.FW_LorbeZo.Requests.StartJobRequest wsParams)
        {
            String _requestUrl = this._configuration.Endpoint_write + "/v1/jobs/start";
            var responseString = ManageRequest(_requestUrl, wsParams, "POST");
            return JsonConvert.DeserializeObject<SolraDex.AlyCE.FW_LorbeZo.Responses.DocumentResponse>(responseString);
        }

        public List<String> GetSignatureTypes()
        {
            // Read-side calls use Endpoint_read and send no body because wsParams is null.
            String _requestUrl = String.Format(EndPointSignatureTypes, this._configuration.Endpoint_read);
            var responseString = ManageRequest(_requestUrl, null, "GET");
            return JsonConvert.DeserializeObject<List<String>>(responseString);
        }

        public List<String> GetDocumentStatuses()
        {
            List<String> rettScode = new List<String>();
            String _requestUrl = String.Format(EndPointDocumentStatuses, this._configuration.Endpoint_read);
            var responseString = ManageRequest(_requestUrl, null, "GET");
            List<SolraDex.AlyCE.FW_LorbeZo.Models.DocumentStatus> docStatuses = JsonConvert.DeserializeObject<List<SolraDex.AlyCE.FW_LorbeZo.Models.DocumentStatus>>(responseString);
            // If the body is the JSON literal null, docStatuses is null and this foreach throws
            // NullReferenceException, which is not wrapped in AlbenixRestException.
            foreach (var docStatus in docStatuses)
            {
                // Formatting yields the string form of code whatever its type, and a null code
                // becomes an empty string.
                rettScode.Add(String.Format("{0}", docStatus.code));
            }
            return rettScode;

        }

        public SolraDex.AlyCE.FW_LorbeZo.Models.DocumentStatus GetDocumentStatusDetail(String authToken, String id)
        {
            String _requestUrl = String.Format(EndPointDocumentStatusDetail, this._configuration.Endpoint_read, id);
            var responseString = ManageRequest(_requestUrl, null, "GET");
            return JsonConvert.DeserializeObject<SolraDex.AlyCE.FW_LorbeZo.Models.DocumentStatus>(responseString);
        }

        public List<KeyValuePair<String, String>> GetDocumentTypes(bool inUse = false)
        {
            List<KeyValuePair<string, string>> retTypes = new List<KeyValuePair<string, string>>();
            String _requestUrl;
            // inUse chooses between the full list and the inUse list; either way the DocumentType
            // items are reduced to (code, title) pairs in the order the server sends them.
            if (!inUse) _requestUrl = String.Format(EndPointDocumentTypes, this._configuration.Endpoint_read);
            else _requestUrl = String.Format(EndPointDocumentTypesInUse, this._configuration.Endpoint_read);
            var responseString = ManageRequest(_requestUrl, null, "GET");
            List<SolraDex.AlyCE.FW_LorbeZo.Models.DocumentType> docTypes = JsonConvert.DeserializeObject<List<SolraDex.AlyCE.FW_LorbeZo.Models.DocumentType>>(responseString);
            foreach (var docType in docTypes)
            {
                retTypes.Add(new KeyValuePair<string, string>(docType.code, docType.title));
            }
            return retTypes;
        }

        public SolraDex.AlyCE.FW_LorbeZo.Models.DocumentType GetDocumentTypeDetail(String authToken, String id)
        {
            String _requestUrl = String.Format(EndPointDocumentTypeDetail, this._configuration.Endpoint_read, id);
            var responseString = ManageRequest(_requestUrl, null, "GET");
            return JsonConvert.DeserializeObject<SolraDex.AlyCE.FW_LorbeZo.Models.DocumentType>(responseString);
        }

        public SolraDex.AlyCE.FW_LorbeZo.Responses.GetDocumentsResponse GetDocuments(String authToken)
        {
            String _requestUrl = String.Format(EndPointDocuments, this._configuration.Endpoint_read);
            var responseString = ManageRequest(_requestUrl, null, "GET");
            return JsonConvert.DeserializeObject<SolraDex.AlyCE.FW_LorbeZo.Responses.GetDocumentsResponse>(responseString);
        }

        public SolraDex.AlyCE.FW_LorbeZo.Responses.GetDocumentsResponse SearchDocuments(String authToken, Dictionary<String, String> parameters)
        {
            String _requestUrl = String.Format(EndPointSearch, this._configuration.Endpoint_read);
            var responseString = ManageRequest(_requestUrl, parameters, "POST");
            return JsonConvert.DeserializeObject<SolraDex.AlyCE.FW_LorbeZo.Responses.GetDocumentsResponse>(responseString);
        }

        public SolraDex.AlyCE.FW_LorbeZo.Responses.DocumentResponse GetDocument(String hubId)
        {
            String _requestUrl = String.Format(EndPointDocument, this._configuration.Endpoint_read, hubId);
            var responseString = ManageRequest(_requestUrl, null, "GET");
            return JsonConvert.DeserializeObject<SolraDex.AlyCE.FW_LorbeZo.Responses.DocumentResponse>(responseString);
        }

        public String DownloadBase64Document(String hubId, bool signed = false)
        {
            String _requestUrl = String.Format(EndPointDownloadBase64, this._configuration.Endpoint_read, hubId, signed);
            // The query string is added only for signed=true; unsigned requests carry no query
            // string at all.
            if (signed) _requestUrl = String.Concat(_requestUrl, "?signed=true");
            // Returns the raw response body as text, without JSON deserialization.
            return ManageRequest(_requestUrl, null, "GET");
        }

        public Stream DownloadStreamDocument(String authToken, String hubId, bool signed = false)
        {
            String _requestUrl = String.Format(EndPointDownloadDocument, this._configuration.Endpoint_read, hubId, signed);
            if (signed) _requestUrl = String.Concat(_requestUrl, "?signed=true");
            // This call sends the authToken argument rather than the token stored by Auth, and
            // returns an in-memory copy of the body.
            return ManageGetRequestStream(_requestUrl, authToken, null, "GET");
        }

        public SolraDex.AlyCE.FW_LorbeZo.Responses.DocumentResponse SendToCCT(String hubId)
        {
            // The URL uses only the write base; hubId travels in the JSON body as a single "hubId"
            // property.
            String _requestUrl = String.Format(EndPointCCTSend, this._configuration.Endpoint_write, hubId);
            var wsParams = new Dictionary<String, String>();
            wsParams.Add("hubId", hubId);
            var responseString = ManageRequest(_requestUrl, wsParams, "POST");
            return JsonConvert.DeserializeObject<SolraDex.AlyCE.FW_LorbeZo.Responses.DocumentResponse>(responseString);

        }

        /// Utilties

        private string generateDigest(Byte[] strData)
        {

            // Appends two lowercase hex digits per byte, so a 32-byte SHA-256 hash becomes 64
            // characters; e.g. bytes 0x0A, 0xFF give "0aff".
            string strResult = "";
            //make encrpytion and loop
            using (SHA256 sha256 = SHA256.Create())
            {
                byte[] computedHash = sha256.ComputeHash(strData);
                foreach (var item in computedHash)
                    strResult += String.Format("{0:x2}", item);
            }

            return strResult;

        }

        /// REST'S METHODS

        private String ManageRequest(String requestUrl, Object wsParams, string requestMethod = "POST")
        {
            _logger.Debug("ManageRequest");
            try
            {
                _logger.Debug(requestUrl);
                // Each call builds a fresh HttpWebRequest and nothing is reused between requests;
                // the as-cast relies on an http or https URL.
                var webRequest = WebRequest.Create(requestUrl) as HttpWebRequest;

                webRequest.Method = requestMethod;
                webRequest.ContentType = "application/json";
                // Only the stored token is used; a null or empty token leaves the header out
                // rather than sending "Bearer " alone.
                if (!string.IsNullOrEmpty(this._authToken)) webRequest.Headers.Add(HttpRequestHeader.Authorization, "Bearer " + this._authToken);
                webRequest.Headers.Add("X-App-Name", this._configuration.AppName);
                webRequest.Headers.Add("X-App-Version", this._configuration.AppVersion);
                // A new random GUID on every request, so X-User-Id differs each time.
                webRequest.Headers.Add("X-User-Id", Guid.NewGuid().ToString());
                webRequest.UserAgent = this._configuration.AppUseragent;

                // GET calls pass null, so no request stream is opened. Once GetRequestStream is
                // called, the method and headers can no longer be changed, which is why all of
                // them are set above.
                if (wsParams != null)
                {
                    using (var streamWriter = new StreamWriter(webRequest.GetRequestStream()))
                    {
                        // Null properties are left out of the JSON, so unset optional fields of
                        // the request models do not appear in the body. Disposing the writer
                        // closes the request stream, and that must happen before GetResponse.
                        var json = JsonConvert.SerializeObject(wsParams, Formatting.None, 
                            new JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore });
                        _logger.Debug("json length:" + json.Length);
                        streamWriter.Write(json);
                    }
                }

                // HttpWebRequest raises WebException for 4xx and 5xx replies, so this block sees
                // only other statuses. Anything but 200 or 202, e.g. 201 or 204, throws here and
                // is rewrapped below as GENERIC_ERROR.
                using (var webResponse = webRequest.GetResponse() as HttpWebResponse)
                {
                    if (webResponse.StatusCode != HttpStatusCode.OK && webResponse.StatusCode != HttpStatusCode.Accepted)
                        throw new Exception(
                            String.Format("Server error (HTTP {0}: {1}).",
                            webResponse.StatusCode, webResponse.StatusDescription));

                    // The whole body is read into one string, held in memory and written to the
                    // debug log.
                    StreamReader stremReader = new StreamReader(webResponse.GetResponseStream());
                    var responseString = stremReader.ReadToEnd();

                    _logger.Debug("ManageRequest Response:" + responseString);

                    return responseString;
                }

            }
            catch (WebException webExc)
            {
                // Response is null for transport failures such as a timeout;
                // parseAlbenixErrorResponse then builds the text from the exception status. Every
                // WebException maps to GENERIC_WEB_EXCEPTION here, without the status-specific
                // codes that ManageGetRequestStream uses.
                var webResponse = webExc.Response as HttpWebResponse;
                throw new AlbenixRestException(AlbenixRestException.GENERIC_WEB_EXCEPTION, parseAlbenixErrorResponse(webExc, webResponse));
            }
            catch (Exception e)
            {
                // Reached for non-web failures and for the status check above. The
                // AlbenixRestException thrown by the WebException handler is not caught again,
                // because one catch clause never catches what a sibling clause throws.
                _logger.Error(e.GetType().Name + "-" + e.Message + " - " + e.StackTrace);
                throw new AlbenixRestException(AlbenixRestException.GENERIC_ERROR, e.Message);
            }

        }

        /// <summary>
        /// Same request pipeline as ManageRequest with three differences: the token comes from the
        /// argument, an X-Correlation-ID header is taken from the configuration, and there is no
        /// 200/202 check, so any status that does not raise WebException has its body returned.
        /// </summary>
        private String ManageRequestAuth(String requestUrl, String authToken, Object wsParams, string requestMethod = "POST")
        {
            // StackFrame(1) names the calling method for the trace line; when the caller is
            // inlined, that frame can name a different method.
            _logger.Trace("AlbenixSignService ManageRequestAuth called from {0}", new System.Diagnostics.StackFrame(1).GetMethod().Name);
            String fetchedString = null;
            try
            {

                _logger.Debug(requestUrl);
                var webRequest = WebRequest.Create(requestUrl) as HttpWebRequest;

                webRequest.Method = requestMethod;
                webRequest.ContentType = "application/json";
                if (!string.IsNullOrEmpty(authToken)) webRequest.Headers.Add(HttpRequestHeader.Authorization, "Bearer " + authToken);
                webRequest.Headers.Add("X-App-Name", this._configuration.AppName);
                webRequest.Headers.Add("X-App-Version", this._configuration.AppVersion);
                webRequest.Headers.Add("X-Correlation-ID", this._configuration.CorrelationId);
                webRequest.Headers.Add("X-User-Id", Guid.NewGuid().ToString());
                webRequest.UserAgent = this._configuration.AppUseragent;

                if (wsParams != null)
                {
                    using (var streamWriter = new StreamWriter(webRequest.GetRequestStream()))
                    {
                        var json = JsonConvert.SerializeObject(wsParams, Formatting.None,
                            new JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore });
                        _logger.Debug("json:" + json);
                        streamWriter.Write(json);
                    }
                }

                using (var webResponse = webRequest.GetResponse() as HttpWebResponse)
                {
                    StreamReader stremReader = new StreamReader(webResponse.GetResponseStream());
                    fetchedString = stremReader.ReadToEnd();
                }

            }
            catch (WebException webExc)
            {
                var webResponse = webExc.Response as HttpWebResponse;
                throw new AlbenixRestException(AlbenixRestException.GENERIC_WEB_EXCEPTION, parseAlbenixErrorResponse(webExc, webResponse));
            }
            catch (Exception e)
            {
                _logger.Error(e.GetType().Name + "-" + e.Message + " - " + e.StackTrace);
                throw new AlbenixRestException(AlbenixRestException.GENERIC_ERROR, e.Message);
            }
            
            _logger.Trace("ManageRequestAuth Response received");
            return fetchedString;
        }

        private Stream ManageGetRequestStream(String requestUrl, String authToken, Object wsParams, string requestMethod = "POST")
        {
            _logger.Debug("ManageGetRequestStream");
            try
            {
                _logger.Debug(requestUrl);
                var webRequest = WebRequest.Create(requestUrl) as HttpWebRequest;

                webRequest.Method = requestMethod;
                webRequest.ContentType = "application/json";
                webRequest.Headers.Add(HttpRequestHeader.Authorization, "Bearer " + authToken);
                webRequest.Headers.Add("X-App-Name", this._configuration.AppName);
                webRequest.Headers.Add("X-App-Version", this._configuration.AppVersion);
                webRequest.Headers.Add("X-User-Id", Guid.NewGuid().ToString());
                webRequest.UserAgent = this._configuration.AppUseragent;

                if (wsParams != null)
                {
                    using (var streamWriter = new StreamWriter(webRequest.GetRequestStream()))
                    {
                        var json = JsonConvert.SerializeObject(wsParams, Formatting.None,
                            new JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore });
                        _logger.Debug("json:" + json);
                        streamWriter.Write(json);
                    }
                }

                using (var webResponse = webRequest.GetResponse() as HttpWebResponse)
                {
                    if (webResponse.StatusCode != HttpStatusCode.OK && webResponse.StatusCode != HttpStatusCode.Accepted)
                        throw new Exception(
                            String.Format("Server error (HTTP {0}: {1}).",
                            webResponse.StatusCode, webResponse.StatusDescription));
                  
                    // The network stream is copied into a MemoryStream and rewound to position 0,
                    // so the caller gets a seekable stream that outlives the disposed response.
                    // The whole file is therefore held in memory.
                    var streamResult = webResponse.GetResponseStream();
                    MemoryStream ms = new MemoryStream();
                    streamResult.CopyTo(ms);
                    ms.Position = 0;

                    _logger.Debug("ManageGetRequestStream Response:" + streamResult);

                    return ms;
                    
                }

            }
            catch (WebException webExc)
            {

                HttpWebResponse webResponse = webExc.Response as HttpWebResponse;

                _logger.Error("HttpWebResponse" + webExc.Message + " - " + webExc.Status.ToString());
                // Mapping order: connect failure first, then no response at all, then 403, 412 and
                // 400 by HTTP status. Any other status, e.g. 404 or 500, becomes
                // GENERIC_WEB_EXCEPTION with only the exception message, and the body is not read.
                if (WebExceptionStatus.ConnectFailure == webExc.Status)
                {
                    throw new AlbenixRestException(AlbenixRestException.CONNECT_FAILURE, webExc.Message);
                }
                else
                {
                    if (webResponse == null)
                        throw new AlbenixRestException(AlbenixRestException.GENERIC_WEB_EXCEPTION, webExc.Message);
                    // if we receive an HTTP error
                    if (webResponse.StatusCode == HttpStatusCode.Forbidden)
                    {
                        var errorMessage = parseAlbenixErrorResponse(webExc, webResponse);
                        // A 403 whose parsed text contains "token" in any letter case, e.g. "E01 -
                        // Token expired", becomes TOKEN_NON_VALIDO, which separates token problems
                        // from other 403 refusals.
                        if (!String.IsNullOrEmpty(errorMessage) && errorMessage.ToLower().Contains("token"))
                            throw new AlbenixRestException(AlbenixRestException.TOKEN_NON_VALIDO, errorMessage);
                        throw new AlbenixRestException(AlbenixRestException.FORBIDDEN, errorMessage);
                    }
                    else if (webResponse.StatusCode == HttpStatusCode.PreconditionFailed)
                        throw new AlbenixRestException(
                            AlbenixRestException.PROVISIONING_SERVICE_ERROR,
                            parseAlbenixErrorResponse(webExc, webResponse));
                    else if (webResponse.StatusCode == HttpStatusCode.BadRequest)
                        throw new AlbenixRestException(
                            AlbenixRestException.BAD_REQUEST,
                            parseAlbenixErrorResponse(webExc, webResponse));
                    else
                    {
                        throw new AlbenixRestException(AlbenixRestException.GENERIC_WEB_EXCEPTION, webExc.Message);
                    }
                }
            }
            catch (Exception e)
            {
                _logger.Error(e.GetType().Name + "-" + e.Message + " - " + e.StackTrace);
                throw new AlbenixRestException(AlbenixRestException.GENERIC_ERROR, e.Message);
            }
        }

        /// <summary>
        /// Builds an error text from a failed call. When the body is JSON with "message", it gives
        /// "code - message", or just the message if there is no code. A non-JSON body is
        /// returned as it is. An empty body gives "status - exception message".
        /// </summary>
        private string parseAlbenixErrorResponse(WebException e, HttpWebResponse response)
        {
            string errorMessage = null;

            if (response != null)
            {
                // Reading consumes the response stream, so this method is meant to be called once
                // per failed response.
                Stream responseStream = response.GetResponseStream();
                StreamReader stremReader = new StreamReader(responseStream);
                errorMessage = stremReader.ReadToEnd();
            }

            if (response == null)
            {
                _logger.Error("ManageRequest Error: Status = {0} - Message = {1} - StackTrace = {2}",
                    e.Status, e.Message, e.StackTrace);
            }
            else
            {
                _logger.Error("ManageRequest Error: StatusCode = {0} {1} - StatusDescription = {2} - ContentType = {3}",
                    (int)response.StatusCode, response.StatusCode, response.StatusDescription, response.ContentType);

                _logger.Error("ManageRequest Exception = {0}", errorMessage);
            }

            if (!string.IsNullOrEmpty(errorMessage))
            {
                // JSON that is valid but not an object, such as an array, is also returned as it
                // is.
                JObject jsObj;
                try
                {
                    jsObj = JsonConvert.DeserializeObject<JObject>(errorMessage);
                }
                catch (JsonException)
                {
                    return errorMessage;
                }
                // Example: {"code":"E12","message":"Bad file"} gives "E12 - Bad file", and
                // {"message":"Bad file"} gives "Bad file". A JSON object without message, e.g.
                // {"error":"x"}, is returned as the raw text.
                if (jsObj["message"] != null)
                {
                    if (jsObj["code"] != null)
                    {
                        return String.Format("{0} - {1}",
                            jsObj.SelectToken("code"), jsObj.SelectToken("message"));

                    }
                    return (string)jsObj.SelectToken("message");
                }
                else
                {
                    return errorMessage;
                }
            }
            else
            {
                // The status shown is the HTTP status name when a response exists, e.g.
                // "Forbidden", and otherwise the WebExceptionStatus, e.g. "Timeout", so a failure
                // with no reply still yields readable text.
                return String.Format("{0} - {1}", response != null ? (object)response.StatusCode : e.Status, e.Message);
            }
        }
    }
}
