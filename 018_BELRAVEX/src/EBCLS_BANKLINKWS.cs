/*
 * A COM-visible client for a REST bank-link service. It signs in with a nonce and digest exchange,
 * trades the resulting token for an expiring access token, and looks up an item id from a company
 * tax id. It then uploads files and reads payment transactions, file status and file content by
 * hub id. Login fills the shared proxy, objAuth and objReq fields (tokens, user id, app name, item
 * id, request and correlation ids). Every later request copies these into its headers. Each upload
 * or read call builds a fresh RestClient, executes synchronously and treats 200, 201 and 202 as
 * success. Most public calls log a failure and rethrow it as a plain Exception carrying only the
 * message, while Login reports through its error parameter instead.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
using System.Xml;
using ICSharpCode.SharpZipLib.GZip;
using ICSharpCode.SharpZipLib.Zip.Compression.Streams;
using RestSharp;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Net.Security;
using System.Runtime.Serialization.Json;

using System.Runtime.CompilerServices;

namespace BELRAVEX
{
    /// <summary>
    /// ClassInterfaceType.None means COM clients see no generated class interface, so they reach
    /// the members only through _ICLS_BANKLINKWS.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class EBCLS_BANKLINKWS : _ICLS_BANKLINKWS
    {
        #region "Properties"

        private string username = "";
        private string password = "";
        /// <summary>
        /// endpoint_login is the base URL for the v2 nonce and token calls and the v3
        /// expiring-token call. endpoint_regV3 serves the item lookup, endpoint_b2bread the read
        /// calls and endpoint_b2bwrite the uploads.
        /// </summary>
        private string endpoint_login = "";
        private string endpoint_regV3 = "";
        private string endpoint_b2bread = "";
        private string endpoint_b2bwrite = "";

        /// <summary>
        /// Exposed through HubId. BankLink_UploadRequest returns its hub id through a local of the
        /// same name and does not write this field.
        /// </summary>
        private string hubId = "";

        /// <summary>
        /// Built once per instance from the folder of the executing assembly with the config file
        /// name appended, giving a path next to the DLL.
        /// </summary>
        private string configurationXML = String.Concat(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "\\BELRAVEX.dll.config");

        /// <summary>
        /// Stays null unless Login finds a proxy configuration. Every RestClient built here copies
        /// this field, so proxy settings reach upload and read calls only after Login has run on
        /// the same instance.
        /// </summary>
        private WebProxy proxy = null;

        /// <summary>
        /// Copied into objAuth.appName during Login and sent from then on as the X-App-Name header.
        /// </summary>
        private string appName = "TS010";

        /// <summary>
        /// Replaced on every upload or read call, so it only ever holds the client of the most
        /// recent request.
        /// </summary>
        private RestClient clientBankLinkCommunication;

        /// <summary>
        /// Holds the v2 token from Login. objAuth.securityToken starts with this value and is then
        /// overwritten by the v3 access token, which is the one later requests send as Bearer.
        /// </summary>
        private string SecurityToken = null;
        /// <summary>
        /// objAuth and objReq are the shared header state: both header helpers read them, and only
        /// Login writes them.
        /// </summary>
        private AuthObject objAuth = new AuthObject();
        private ReqObject objReq = new ReqObject();

        /// <summary>
        /// Username is sent as given in the nonce and token bodies, but is lower-cased inside the
        /// digest. Password is only ever used lower-cased inside the digest.
        /// </summary>
        public string Username
        {
            get { return username; }
            set { username = value; }
        }
        public string Password
        {
            get { return password; }
            set { password = value; }
        }
        public string Endpoint_login
        {
            get { return endpoint_login; }
            set { endpoint_login = value; }
        }
        public string Endpoint_regV3
        {
            get { return endpoint_regV3; }
            set { endpoint_regV3 = value; }
        }
        public string Endpoint_b2bread
        {
            get { return endpoint_b2bread; }
            set { endpoint_b2bread = value; }
        }
        public string Endpoint_b2bwrite
        {
            get { return endpoint_b2bwrite; }
            set { endpoint_b2bwrite = value; }
        }
        public string HubId
        {
            get { return hubId; }
            set { hubId = value; }
        }
        #endregion
        #region Utils

        static readonly DateTime Epoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);
        /// <summary>
        /// Static, so every instance writes to the same NLog logger.
        /// </summary>
        static NLog.Logger logger = NLog.LogManager.GetCurrentClassLogger();

        /// <summary>The decode base64.</summary>
        /// <param name="value">The value.</param>
        /// <returns>The System.String.</returns>
        public string DecodeBase64(string value)
        {
            // Invalid base64 makes Convert throw FormatException. The decoded bytes are read as
            // UTF-8. Login uses this on the proxy password before its XOR step.
            byte[] data = Convert.FromBase64String(value);
            return Encoding.UTF8.GetString(data, 0, data.Length);
        }

        /// <summary>
        /// The dec compress.
        /// </summary>
        /// <param name="compressedString">The compressed string.</param>
        /// <returns>
        /// The System.String.
        /// </returns>
        public string DeCompress(string compressedString)
        {
            // The text is first base64-decoded. The bytes are then inflated through SharpZipLib's
            // InflaterInputStream and read to the end as text by a StreamReader.
            byte[] data = Convert.FromBase64String(compressedString);

            Stream stream = new InflaterInputStream(new MemoryStream(data));
            return new StreamReader(stream).ReadToEnd();
        }

        /// <summary>The get current method.</summary>
        /// <returns>The System.String.</returns>
        public static string GetCurrentMethod([CallerMemberName] string caller = null)
        {
            // CallerMemberName makes the compiler pass the calling member's name, so each method
            // gets its own name here. The log prefixes rely on this, and so does the path switch
            // in CreateRestRequestWithHubId, which means renaming a read method changes its route.
            return caller;
        }

        public byte[] base64Bynary(byte[] file)
        {
            byte[] bytes = file;
            // Base64 output contains only ASCII characters, so casting each char to a byte keeps
            // the text exactly. For example, 3 input bytes give 4 characters and therefore 4
            // output bytes.
            char[] chars = Convert.ToBase64String(bytes).ToCharArray();
            byte[] bytes1 = new byte[chars.Length];
            for (int i = 0; i < chars.Length; i++)
            {
                bytes1[i] = (byte)chars[i];
            }
            return bytes1;
        }

        private static string CalculateSHA256(byte[] bytes)
        {
            // Each hash byte is formatted as two lowercase hex digits, so the result is always 64
            // characters. For example, byte 0x0A becomes "0a".
            SHA256 sha256 = new SHA256Managed();
            byte[] hash = sha256.ComputeHash(bytes);
            var hashString = string.Empty;
            foreach (var x in hash)
            {
                hashString += String.Format("{0:x2}", x);
            }
            return hashString;
        }

        public string getHashSha256(string text)
        {
            // Encoding.ASCII replaces every non-ASCII character with '?' before hashing, so two
            // inputs that differ only in such characters produce the same hash.
            byte[] bytes = Encoding.ASCII.GetBytes(text);
            return CalculateSHA256(bytes);
        }

        #endregion


        #region authentication


        /// <summary>
        /// Serializza l'oggetto request in modo da poter creare il log
        /// </summary>
        /// <param name="request">The request.</param>
        /// <param name="client">The client.</param>
        /// <returns>The serialized object</returns>
        private string SerializeRequestTolog(RestRequest request, RestClient client)
        {
            // The Authorization parameter is written as "***", so bearer tokens added by
            // AddHeaderParameters stay out of the log. uri comes from BuildUri, so query
            // parameters appear in the logged address.
            var requestToLogDto = new
            {
                resource = request.Resource,
                // Parameters are custom anonymous objects in order to have the parameter type as a nice string
                // otherwise it will just show the enum value
                parameters = request.Parameters.Select(parameter => new
                {
                    name = parameter.Name,
                    value = parameter.Name == "Authorization" ? (object)"***" : parameter.Value,
                    type = parameter.Type.ToString()
                }),
                // ToString() here to have the method as a nice string otherwise it will just show the enum value
                method = request.Method.ToString(),
                uri = client.BuildUri(request),
            };

            return string.Format("Request: {0}", JsonConvert.SerializeObject(requestToLogDto));
        }

        /// <summary>
        /// The login.
        /// </summary>
        /// <param name="ReqObj">The request objects.</param>
        /// <param name="RespObj">The response data.response to banklink service.</param>
        /// <param name="error">The error response data.</param>
        /// <seealso cref="LoginRequestDTO "/> 
        /// <seealso cref="LoginResponseDTO "/> 
        public void Login(ref LoginRequestDTO ReqObj, ref LoginResponseDTO RespObj, ref string error)
        {
            // Every failure in the sign-in chain ends in the catch at the bottom, which writes the
            // message to error. Login therefore returns normally, and callers must check error
            // rather than expect an exception.
            try
            {
                logger.Info("Start  - LOGIN");


                string currExecDir = this.GetType().Assembly.Location;
                string DirProxyConfig = Path.GetDirectoryName(currExecDir);
                // The Replace is case-sensitive and changes every occurrence in the path. For
                // example, a folder ...\FINANCE\bin becomes ...\FRAMEWORK\bin.
                DirProxyConfig = DirProxyConfig.Replace("FINANCE", "FRAMEWORK"); //file di configurazione da ricercare nella cartella FRAMEWORK

                // When the file is absent, proxy keeps its previous value, which is null on a new
                // instance.
                if (File.Exists(Path.Combine(DirProxyConfig, "ProxyConfig.xml")))
                {
                    var strText = File.ReadAllText(Path.Combine(DirProxyConfig, "ProxyConfig.xml"));
                    var xml = new XmlDocument();
                    // With no resolver, external resources referenced by the XML are not fetched
                    // while loading.
                    xml.XmlResolver = null;
                    xml.LoadXml(strText);
                    // SelectSingleNode returns null for a missing element, so a file without type,
                    // url, port, user or pwd fails here. That failure is then reported through
                    // error.
                    string type = xml.SelectSingleNode("proxyconfig/type").InnerText;
                    // Only these three type values create a proxy. Any other value leaves proxy
                    // unchanged.
                    if ((type == "CURLPROXY_HTTP") || (type == "CURLPROXY_HTTP_1_0") || (type == "CURLPROXY_HTTPS"))
                    {
                        string url = xml.SelectSingleNode("proxyconfig/url").InnerText;
                        // The scheme is stripped so WebProxy receives a bare host to combine with
                        // the port.
                        if (!string.IsNullOrEmpty(url))
                            url = url.Replace("http://", "").Replace("https://", "");
                        string porta = xml.SelectSingleNode("proxyconfig/port").InnerText;
                        string uidProxy = xml.SelectSingleNode("proxyconfig/user").InnerText;
                        string pwdProxy = xml.SelectSingleNode("proxyconfig/pwd").InnerText;
                        // An empty port means 80. A non-numeric port makes int.Parse throw.
                        proxy = new WebProxy(url, String.IsNullOrEmpty(porta) ? 80 : int.Parse(porta));
                        // Credentials are set only when both user and password are present. The
                        // stored password is base64-decoded and then passed through the password
                        // storage helper's XORDecrypt.
                        if (!string.IsNullOrEmpty(uidProxy) && !string.IsNullOrEmpty(pwdProxy))
                        {
                            pwdProxy = DecodeBase64(pwdProxy);
                            SolraDex.Alyante.Security.PasswordStorage p = new SolraDex.Alyante.Security.PasswordStorage();
                            proxy.Credentials = new NetworkCredential(uidProxy, p.XORDecrypt(pwdProxy));
                        }
                    }
                }

                string endpoint_login = this.endpoint_login;

                // Only an empty string is replaced with a new GUID; a null id passes through as
                // null. These ids live in objReq and go into every later request header until the
                // next Login.
                objReq.idCorrelation = ReqObj.idCorrelation == "" ? Guid.NewGuid().ToString() : ReqObj.idCorrelation;
                objReq.idRequest = ReqObj.idRequest == "" ? Guid.NewGuid().ToString() : ReqObj.idRequest; 

                // |= adds TLS 1.2 to the process-wide protocol set without removing the protocols
                // already enabled.
                ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;
                var client = new RestClient(endpoint_login);
                // This runs after the ids above and after the proxy lookup, because the default
                // headers and the Proxy are copied from objReq, objAuth and proxy at this moment.
                // Before a first successful Login, the objAuth values are whatever the new
                // AuthObject holds.
                AddDefaultHeaderParameters(client, "application/json");
                var request = new RestRequest("/v2/nonces", Method.POST);
                request.RequestFormat = DataFormat.Json;
                request.AddJsonBody(new
                {
                    login = Username
                });
                logger.Info(GetCurrentMethod() + ": " + SerializeRequestTolog(request, client));
                var response = client.Execute(request);
                logger.Info(GetCurrentMethod() + ": " + response.StatusCode.ToString());
                logger.Debug(" - " + response.Content);
                // The sign-in calls accept only 200, unlike IsResponseOk, which also accepts 201
                // and 202.
                if (response.StatusCode != HttpStatusCode.OK)
                {
                    var msg = string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.Content);
                    var innerMsg = response.Content;
                    logger.Error(GetCurrentMethod() + ": " + msg);
                    throw new Exception(innerMsg);
                }
                string sJSONResponse = response.Content;
                // The JSON is encoded as UTF-16 bytes, and DataContractJsonSerializer reads that
                // encoding from the stream.
                MemoryStream stream = new MemoryStream(Encoding.Unicode.GetBytes(sJSONResponse));
                DataContractJsonSerializer ser = new DataContractJsonSerializer(typeof(NonceObject));
                NonceObject NonceResponseObj = (NonceObject)ser.ReadObject(stream);
                // The digest is sha256hex(sha256hex(lower(user)+lower(password)) + nonce). For
                // example, user "Ann" and password "Pw" hash "annpw", the nonce is appended to
                // that 64-character hex, and the result is hashed again. "Pw" and "pw" give the
                // same digest.
                string p_digest = getHashSha256(getHashSha256(Username.ToLower() + Password.ToLower()) + NonceResponseObj.nonce);

                //token
                RestRequest reqToken = new RestRequest("/v2/tokens", Method.POST);
                reqToken.RequestFormat = DataFormat.Json;
                reqToken.AddJsonBody(new
                {
                    login = Username,
                    digest = p_digest
                });
                var respToken = client.Execute(reqToken);
                if (respToken.StatusCode != HttpStatusCode.OK)
                {
                    logger.Error(GetCurrentMethod() + ": " + string.Format("Errore nella richiesta: '{0}' => {1} - {2}", "/v2/tokens", respToken.StatusCode, respToken.Content));
                    var innerMsg = respToken.Content;
                    throw new Exception(innerMsg);
                }
                string sJSONTokenResponse = respToken.Content;
                MemoryStream streamToken = new MemoryStream(Encoding.Unicode.GetBytes(sJSONTokenResponse));
                DataContractJsonSerializer serToken = new DataContractJsonSerializer(typeof(TokenObject));
                TokenObject TokenResponseObj = (TokenObject)serToken.ReadObject(streamToken);
                {
                    // objAuth now holds the v2 token, the user id and the app name, which later
                    // become the Bearer, X-User-ID and X-App-Name headers.
                    SecurityToken = TokenResponseObj.accessToken;
                    objAuth.securityToken = SecurityToken;
                    objAuth.id = Username;
                    objAuth.appName = appName;
                }

                // ReqObj is passed by ref, so the caller's object receives this service version.
                ReqObj.versioneservizio = "1.0";

                string _token = SecurityToken;
                // An id the caller already placed in RespObj.albenixId is passed on to RegV3,
                // which then skips the lookup.
                string _albenixID = RespObj.albenixId;
                string _accessToken = "";
                string _refreshToken = "";

                try
                {
                    getAccessTokenV3(ref _accessToken, ref _refreshToken, ref error);
                    RespObj.token = _token;
                    RespObj.accessToken = _accessToken;
                    RespObj.refreshToken = _refreshToken;
                    objAuth.securityToken = _accessToken;
                    RegV3(ReqObj.aziendaId, ref _albenixID, ref error);
                    RespObj.albenixId = _albenixID;
                    // Storing the id in objAuth makes every later request send it as X-Item-ID.
                    objAuth.albenixId = RespObj.albenixId;
 
                }
                catch (Exception ex)
                {
                    logger.Error(GetCurrentMethod() + ": " + ex.Message.ToString());
                    // Rethrowing only the message drops the original type and stack. The outer
                    // catch then turns the message into the error value.
                    throw new Exception(ex.Message);
                }
            }
            catch (Exception e)
            {
                error = e.Message.ToString();
                logger.Error(GetCurrentMethod() + ": " + error);
            }

        }

        /// <summary>
        /// The get access token v3.
        /// </summary>
        /// <param name="accesstoken">The access token.</param>
        /// <param name="refreshtoken">The refresh token.</param>
        /// <param name="error">The error.</param>
        private void getAccessTokenV3(ref string accesstoken, ref string refreshtoken, ref string error)
        {
            try
            {
                // The outputs are reset first, so any failure leaves them empty.
                error = "";
                accesstoken = "";
                refreshtoken = "";

                ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;
                string endpoint_login = this.endpoint_login;

                // This client sends no Authorization header; the current token travels in the JSON
                // body instead.
                var client = new RestClient(endpoint_login);
                AddDefaultHeaderParameters(client, "application/json");
                var request = new RestRequest("/v3/tokens?type=expiring", Method.POST);
                request.RequestFormat = DataFormat.Json;
                request.AddJsonBody(new
                {
                    //current token
                    token = objAuth.securityToken
                });
                logger.Info(GetCurrentMethod() + ": " + SerializeRequestTolog(request, client));
                var response = client.Execute(request);
                if (response.StatusCode != HttpStatusCode.OK)
                {
                    logger.Error(GetCurrentMethod() + ": " + string.Format("Errore nella richiesta: '{0}' => {1} - {2}", "/v3/tokens?type=expiring", response.StatusCode, response.Content));
                    var innerMsg = response.Content;
                    throw new Exception(innerMsg);
                }
                string sJSONResponse = response.Content;

                logger.Info(GetCurrentMethod() + ": " + response.StatusCode.ToString());
                MemoryStream stream = new MemoryStream(Encoding.Unicode.GetBytes(sJSONResponse));
                DataContractJsonSerializer ser = new DataContractJsonSerializer(typeof(TokenObject));
                TokenObject TokenResponseObj = (TokenObject)ser.ReadObject(stream);
                {
                    accesstoken = TokenResponseObj.accessToken;
                    refreshtoken = TokenResponseObj.refreshToken;
                }

                // A null or empty accessToken in an otherwise successful response counts as a
                // failure.
                if ((accesstoken == "") || (accesstoken == null))
                {
                    throw new Exception("Errore: access token non valido in getAccessToken Function");
                }
            }
            catch
            {
                // Any failure here, including an HTTP error or a bad token, surfaces only as this
                // fixed message. The server response text appears in the log but not in the
                // exception.
                throw new Exception("Error in getAccessToken Function");
            }
        }

        /// <summary>
        /// The reg v3.
        /// </summary>
        /// <param name="aziendaId">The identifier of the company.</param>
        /// <param name="albenixID">The identifier of the item.</param>
        /// <param name="error">The error.</param>
        private void RegV3(string aziendaId, ref string albenixID, ref string error)
        {
            // The lookup only runs when no id is supplied. A non-empty albenixId already in RespObj
            // is kept as is and no request is made.
            if ((albenixID == null) || (albenixID == ""))
            {
                 try
                {
                    error = "";
                    albenixID = "";

                    ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;
                    string endpoint_regV3 = this.endpoint_regV3;

                    var client = new RestClient(endpoint_regV3);
                     // with_token is true, so Authorization carries objAuth.securityToken, which
                     // Login has already replaced with the v3 access token.
                     AddDefaultHeaderParameters(client, "application/json", true);
                    string strMethod = "/v3/items/";
                    var request = new RestRequest(strMethod, Method.GET);
                    request.RequestFormat = DataFormat.Json;
                    // The query asks for company items matching aziendaId as an IT tax id in the
                    // BASE package, first page only, 20 items per page.
                    request.AddQueryParameter("fulltext.classifiers", "COMPANY");
                    request.AddQueryParameter("identifier.taxId", aziendaId);
                    request.AddQueryParameter("identifier.taxRegion", "IT");
                    request.AddQueryParameter("packageType", "BASE");
                    request.AddQueryParameter("pagination.itemsPerPage", "20");
                    request.AddQueryParameter("pagination.pageNumber", "0");
                    logger.Info(GetCurrentMethod() + ": " + SerializeRequestTolog(request, client));
                    var response = client.Execute(request);
                    if (response.StatusCode != HttpStatusCode.OK)
                    {
                        logger.Error(GetCurrentMethod() + ": " + string.Format("Errore nella richiesta: '{0}' => {1} - {2}", strMethod, response.StatusCode, response.Content));
                        var innerMsg = response.Content;
                        throw new Exception(innerMsg);
                    }
                    string sJSONResponse = response.Content;
                    logger.Info(GetCurrentMethod() + ": " + response.StatusCode.ToString() + " - " + sJSONResponse);
                    JObject dyn = JsonConvert.DeserializeObject(sJSONResponse) as JObject;

                    // Zero matches is reported as an error instead of returning an empty id.
                    if ((int)dyn["totalItems"] == 0)
                    {
                        throw new Exception("Errore nel recupero dell'albenixId con i parametri utilizzati");
                    }

                    // Only the first match is used. For example, when two items share the tax id,
                    // the id of items[0] is returned. A response without this path gives a null
                    // token, and calling ToString on it throws.
                    albenixID = dyn.SelectToken("items[0].item.base.id").ToString();
                    if ((albenixID == null) || (albenixID == ""))
                    {
                        throw new Exception("Errore nel recupero dell'albenixId in RegV3 Function");
                    }
                }
                catch (Exception ex)
                {
                    logger.Error(GetCurrentMethod() + ": " + ex.Message.ToString());
                    // A failure here leaves albenixID as the empty string set above and propagates
                    // to Login's catch.
                    throw new Exception(ex.Message);
                }

            }

        }

        #endregion

        #region Bank Link SERVICE UPLOAD

        public string BankLink_UploadRequest(BankLinkUploadRequest banklink_parameters)
        {
            string hubId = "";

            try
            {
                // Type defaults to "xls" when null or empty. The comparison below is
                // case-sensitive, so any other value, "XLS" included, takes the CBI branch.
                banklink_parameters.type = (banklink_parameters.type != "" && banklink_parameters.type != null) ? banklink_parameters.type : "xls";
                
                string endpoint_b2bwrite = this.endpoint_b2bwrite;
                clientBankLinkCommunication = new RestClient(endpoint_b2bwrite);
                clientBankLinkCommunication.Proxy = proxy;

                System.Net.ServicePointManager.Expect100Continue = true;
                // These ServicePointManager settings are process-wide and are set again on every
                // call.
                System.Net.ServicePointManager.DefaultConnectionLimit = 999999;
                ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;

                // The type also becomes the last path segment. For example, type "cbi" posts to
                // /v1/banklink/upload/cbi with the CBI body, which has no iban.
                RestRequest request = (banklink_parameters.type == "xls") ? XLS_BankLinkUploadRestRequest(banklink_parameters) : //XLS
                                                                        CBI_BankLinkUploadRestRequest(banklink_parameters); //CBI


                logger.Info(GetCurrentMethod() + ": " + SerializeRequestTolog(request, clientBankLinkCommunication));
                var response = clientBankLinkCommunication.Execute(request);
                logger.Info(GetCurrentMethod() + ": '{0}' => {1} ", response.StatusCode, response.Content);

                if (IsResponseOk(response))
                {
                    var sJSONResponse = response.Content;
                    JObject dyn = JsonConvert.DeserializeObject(sJSONResponse) as JObject;
                    // The returned hubId is the key the read calls below take. A success response
                    // without hubId makes this line throw.
                    hubId = dyn["hubId"].ToString();
                    logger.Info(GetCurrentMethod() + ": '{0}' => {1} ", response.StatusCode, hubId);
                }
                else
                {
                    // The exception built by Error.GetExeption from the response is thrown, then
                    // caught below and rewrapped with only its message.
                    var ex = Error.GetExeption(response);
                    logger.Error(GetCurrentMethod() + ": " + string.Format("Errore nella richiesta: '{0}' => {1} ", response.StatusCode, response.Content));
                    throw ex;
                }



            }
            catch (Exception ex)
            {
                logger.Error(GetCurrentMethod() + ": " + ex.Message.ToString());
                throw new Exception(ex.Message);
            }
            return hubId;
        }

        private RestRequest XLS_BankLinkUploadRestRequest(BankLinkUploadRequest banklink)
        {
            // The XLS body is the only upload body that carries the iban.
            xls_BankLinkUploadRequestDTO request = new xls_BankLinkUploadRequestDTO()
            {
                transmitterId = banklink.transmitterId,
                senderId = banklink.senderId,
                content = banklink.content,
                fileName = banklink.fileName,
                batchId = banklink.batchId,
                packageId = banklink.packageId,
                annotation = banklink.annotation,
                iban = banklink.iban
            };

            string method = "/v1/banklink/upload/" + banklink.type;

            var i_request = new RestRequest(method, Method.POST);
            // The headers are read from objAuth and objReq now, so the request carries the token
            // and ids current when it is built.
            AddHeaderParameters(i_request, "application/json");

            // The DTO's ToJson text is sent as the raw request body, labelled application/json.
            i_request.AddParameter("application/json", request.ToJson(), ParameterType.RequestBody);


            return i_request;
        }

        private RestRequest CBI_BankLinkUploadRestRequest(BankLinkUploadRequest banklink)
        {
            // Same fields as the XLS body without iban, posted to the same upload path with the
            // caller's type appended.
            cbi_BankLinkUploadRequestDTO request = new cbi_BankLinkUploadRequestDTO()
            {
                transmitterId = banklink.transmitterId,
                senderId = banklink.senderId,
                content = banklink.content,
                fileName = banklink.fileName,
                batchId = banklink.batchId,
                packageId = banklink.packageId,
                annotation = banklink.annotation
            };

            string method = "/v1/banklink/upload/" + banklink.type;

            var i_request = new RestRequest(method, Method.POST);
            AddHeaderParameters(i_request, "application/json");

            i_request.AddParameter("application/json", request.ToJson(), ParameterType.RequestBody);


            return i_request;
        }
        #endregion

        #region Bank Link SERVICE READ
        /// <summary>
        /// There is no try/catch here, so the exception from Error.GetExeption reaches the caller
        /// with its own type. The other read methods rewrap it as a plain Exception.
        /// </summary>
        public void BankLink_PaymentTransactionWithHubId(string hubId, ref PaymentTransactionHuidDTO PT_response)
        {
            string functionName = GetCurrentMethod();
            // functionName is this method's own name. CreateRestRequestWithHubId uses it to pick
            // the paymentTransactions/{hubId} path.
            RestRequest i_request = CreateRestRequestWithHubId(hubId, functionName);

            string endpoint_b2bread = this.endpoint_b2bread;
            clientBankLinkCommunication = new RestClient(endpoint_b2bread);
            clientBankLinkCommunication.Proxy = proxy;

            System.Net.ServicePointManager.Expect100Continue = true;
            System.Net.ServicePointManager.DefaultConnectionLimit = 999999;
            ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;

            logger.Info(GetCurrentMethod() + ": " + SerializeRequestTolog(i_request, clientBankLinkCommunication));
            var response = clientBankLinkCommunication.Execute(i_request);

             if (IsResponseOk(response))
            {
                PT_response = PaymentTransactionHuidDTO.FromJson(response.Content);
                logger.Info(GetCurrentMethod() + ": '{0}' => {1} ", response.StatusCode, response.Content);
            }
            else
            {
                var ex = Error.GetExeption(response);
                logger.Error(GetCurrentMethod() + ": " + string.Format("Errore nella richiesta: '{0}' => {1} ", response.StatusCode, response.Content));
                throw ex;
            }

        }

        
        /// <summary>
        /// Reads a file's status through files/{hubId}, chosen by this method's name, and fills
        /// PT_response only on a 200, 201 or 202 reply.
        /// </summary>
        public void BankLink_GetStatusWithHubId(string hubId, ref PaymentFileHuidDTO PT_response)
        {
            try
            {
                string functionName = GetCurrentMethod();
                RestRequest i_request = CreateRestRequestWithHubId(hubId, functionName);

                string endpoint_b2bread = this.endpoint_b2bread;
                clientBankLinkCommunication = new RestClient(endpoint_b2bread);
                clientBankLinkCommunication.Proxy = proxy;

                System.Net.ServicePointManager.Expect100Continue = true;
                System.Net.ServicePointManager.DefaultConnectionLimit = 999999;
                ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;

                logger.Info(GetCurrentMethod() + ": " + SerializeRequestTolog(i_request, clientBankLinkCommunication));
                var response = clientBankLinkCommunication.Execute(i_request);

                if (IsResponseOk(response))
                {
                    PT_response = PaymentFileHuidDTO.FromJson(response.Content);
                    logger.Info(GetCurrentMethod() + ": '{0}' => {1} ", response.StatusCode, response.Content);
                }
                else
                {
                    var ex = Error.GetExeption(response);
                    logger.Error(GetCurrentMethod() + ": " + string.Format("Errore nella richiesta: '{0}' => {1} ", response.StatusCode, response.Content));
                    throw ex;
                }
             }
            catch (Exception ex)
            {
                logger.Error(GetCurrentMethod() + ": " + ex.Message.ToString());
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Returns the download body as the response's text content without parsing it. Only a
        /// marker, not the content, is logged on success.
        /// </summary>
        public string BankLink_GetFileWithHubId(string hubId)
        {
            string functionName = GetCurrentMethod();
            RestRequest i_request;
            try
            {
                 i_request = CreateRestRequestWithHubId(hubId, functionName);

                string endpoint_b2bread = this.endpoint_b2bread;
                clientBankLinkCommunication = new RestClient(endpoint_b2bread);
                clientBankLinkCommunication.Proxy = proxy;

                System.Net.ServicePointManager.Expect100Continue = true;
                System.Net.ServicePointManager.DefaultConnectionLimit = 999999;
                ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;

                logger.Info(GetCurrentMethod() + ": " + SerializeRequestTolog(i_request, clientBankLinkCommunication));
                var response = clientBankLinkCommunication.Execute(i_request);

                if (IsResponseOk(response))
                {
                    logger.Info(GetCurrentMethod() + ": '{0}' => {1} ", response.StatusCode, " download file ");
                    return response.Content;
                }
                else
                {
                    var ex = Error.GetExeption(response);
                    logger.Error(GetCurrentMethod() + ": " + string.Format("Errore nella richiesta: '{0}' => {1} ", response.StatusCode, response.Content));
                    throw ex;
                }
            }
            catch (Exception ex)
            {
                logger.Error(GetCurrentMethod() + ": " + ex.Message.ToString());
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// The path is chosen from the caller's member name, so it depends on the three method
        /// names matching exactly. For example, hubId "abc" from BankLink_GetFileWithHubId gives
        /// /v1/banklink/files/abc/download. Any other name leaves method empty, so the GET targets
        /// the base endpoint.
        /// </summary>
        private RestRequest CreateRestRequestWithHubId(string hubId, string callerfunction)
        {
            string method = "";
            switch (callerfunction)
            {
                case "BankLink_PaymentTransactionWithHubId":
                    method = "/v1/banklink/paymentTransactions/" + hubId;
                    break;
                case "BankLink_GetStatusWithHubId":
                    method = "/v1/banklink/files/" + hubId;
                    break;
                case "BankLink_GetFileWithHubId":
                    method = "/v1/banklink/files/" + hubId + "/download";
                    break;
            }

            var i_request = new RestRequest(method, Method.GET);
            AddHeaderParameters(i_request, "application/json");

            return i_request;
        }

        #endregion


        #region Bank Link SERVICE single not-paginated request

        /// <summary>
        /// Gathers every page of payment transactions into one list and returns it with its count.
        /// </summary>
        public _PaymentTransactionsResponseDTO BankLink_AllPaymentTransactions(PaymentTransactionsRequestDTO PT_request)
        {
            _PaymentTransactionsResponseDTO all_PT = null;


            try
            {

                // response is passed by ref, so each call below replaces it with the page just
                // read, and the loop checks that page's hasNext.
                PaymentTransactionsDTO response = new PaymentTransactionsDTO();
                BankLink_GetPaymentTransactions(PT_request, ref response);

                List<PaymentTransactionHuidDTO> totalList = new List<PaymentTransactionHuidDTO>();
                // When the first page has no _embedded, the result is an empty list with count 0.
                if (response._embedded != null)
                {
                    foreach (var pt in response._embedded.paymentTransactionEntityList)
                    {
                        totalList.Add(pt);
                    }

                    //count pages
                    while (response.page.hasNext)
                    {
                        // Each follow-up request carries only the continuation token, ownerId and
                        // lastTimestampFrom. Other fields of PT_request are not copied.
                        PaymentTransactionsRequestDTO PT_next_request = new PaymentTransactionsRequestDTO()
                        {
                            continuationToken = response.page.continuationToken,
                            ownerId = PT_request.ownerId,
                            lastTimestampFrom = PT_request.lastTimestampFrom,
                        };

                        BankLink_GetPaymentTransactions(PT_next_request, ref response);
                        foreach (var pt in response._embedded.paymentTransactionEntityList)
                        {
                            totalList.Add(pt);
                        }
                    }
                }


                // For example, pages of 50, 50 and 20 items give a list of 120 entries and a count
                // of 120.
                all_PT = new PaymentTransactionsResponseDTO(totalList, totalList.Count()); 

            }
            catch (Exception ex)
            {
                logger.Error(GetCurrentMethod() + ": " + ex.Message.ToString());
                throw new Exception(ex.Message);
            }

            return all_PT;
        }

        /// <summary>
        /// Reads a single page. PT_response receives the parsed page only on a 200, 201 or 202
        /// reply, and otherwise keeps its previous value.
        /// </summary>
        public void BankLink_GetPaymentTransactions(PaymentTransactionsRequestDTO PT_request, ref PaymentTransactionsDTO PT_response)
        {
            try
            {
                RestRequest i_request = CreateAllPaymentTransactionsRestRequest(PT_request);

                string endpoint_b2bread = this.endpoint_b2bread;
                clientBankLinkCommunication = new RestClient(endpoint_b2bread);
                clientBankLinkCommunication.Proxy = proxy;

                System.Net.ServicePointManager.Expect100Continue = true;
                System.Net.ServicePointManager.DefaultConnectionLimit = 999999;
                ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;

                logger.Info(GetCurrentMethod() + ": " + SerializeRequestTolog(i_request, clientBankLinkCommunication));
                var response = clientBankLinkCommunication.Execute(i_request);

                if (IsResponseOk(response))
                {
                    PT_response = PaymentTransactionsDTO.FromJson(response.Content);
                    logger.Info(GetCurrentMethod() + ": '{0}' => {1} ", response.StatusCode, response.Content);
                }
                else
                {
                    var ex = Error.GetExeption(response);
                    logger.Error(GetCurrentMethod() + ": " + string.Format("Errore nella richiesta: '{0}' => {1} ", response.StatusCode, response.Content));
                    throw ex;
                }
            }
            catch (Exception ex)
            {
                logger.Error(GetCurrentMethod() + ": " + ex.Message.ToString());
                throw new Exception(ex.Message);
            }
        }


        private RestRequest CreateAllPaymentTransactionsRestRequest(PaymentTransactionsRequestDTO PT_request)
        {
            string method = "/v1/banklink/paymentTransactions/";

            var i_request = new RestRequest(method, Method.GET);
            // All three filters are sent as query parameters. lastTimestampFrom is sent as its
            // ToString() text.
            i_request.AddQueryParameter("continuationToken", PT_request.continuationToken);
            i_request.AddQueryParameter("ownerId", PT_request.ownerId);
            i_request.AddQueryParameter("lastTimestampFrom", PT_request.lastTimestampFrom.ToString());
            AddHeaderParameters(i_request, "application/json");

            return i_request;
        }

        #endregion


        #region Utility


        /// <summary>
        /// Sets headers on one request from objAuth and objReq as they are at build time. Because
        /// Authorization is a request parameter here, SerializeRequestTolog masks it in the log.
        /// </summary>
        private void AddHeaderParameters(RestRequest request, string acceptFormat)
        {
            
            request.AddHeader("Accept", "*/*");
            request.AddHeader("ContentType", acceptFormat + "; charset=UTF8");
            request.AddHeader("Authorization", "Bearer " + objAuth.securityToken);
            request.AddHeader("User-Agent", "TSEnterprise");
            request.AddHeader("X-App-Name", objAuth.appName);
            request.AddHeader("X-App-Version", "1.0");
            request.AddHeader("X-User-ID", objAuth.id);
            request.AddHeader("X-Item-ID", objAuth.albenixId);  
            request.AddHeader("X-Request-ID", objReq.idRequest);  
            request.AddHeader("X-Correlation-ID", objReq.idCorrelation);  


        }

        /// <summary>
        /// Sets headers on the client itself, so every request it executes carries them.
        /// Authorization is added only when with_token is true, which RegV3 uses. The client's
        /// Proxy also comes from the proxy field.
        /// </summary>
        private void AddDefaultHeaderParameters(RestClient client, string acceptFormat, bool with_token = false)
        {
            client.AddDefaultHeader("Accept", "*/*");
            client.AddDefaultHeader("ContentType", acceptFormat + "; charset=UTF8");
            if (with_token)
            {
                client.AddDefaultHeader("Authorization", "Bearer " + objAuth.securityToken);
            }
            client.AddDefaultHeader("User-Agent", "TSEnteprise");
            client.AddDefaultHeader("X-User-ID", Username);
            client.AddDefaultHeader("X-App-Name", objAuth.appName);
            client.AddDefaultHeader("X-App-Version", "1.0");
            client.AddDefaultHeader("X-User-ID", objAuth.id);
            client.AddDefaultHeader("X-Item-ID", objAuth.albenixId);
            client.AddDefaultHeader("X-Request-ID", objReq.idRequest);
            client.AddDefaultHeader("X-Correlation-ID", objReq.idCorrelation);
            client.Proxy = proxy;

        }
            

        /// <summary>
        /// Accepts 200, 201 and 202. Every other status, including other 2xx codes such as 204, is
        /// treated as a failure.
        /// </summary>
        private bool IsResponseOk(IRestResponse response)
        {
            return (response.StatusCode == HttpStatusCode.OK || response.StatusCode == HttpStatusCode.Accepted || response.StatusCode == HttpStatusCode.Created);
        }

        #endregion

    }
}
