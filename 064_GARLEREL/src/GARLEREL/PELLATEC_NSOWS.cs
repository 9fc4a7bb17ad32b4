using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Xml;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;

namespace GARLEREL
{
    /// <summary>
    /// COM client of the hub's NSO purchase orders (missing class, written from _ICLS_NSOWS and the
    /// DTOs beside it, on the pattern of the sister clients: ConfigXML as in ZALRATRO, nonce/token
    /// login as in SOLVEVIO). The resource paths below are not named anywhere in the code base.
    /// ConfigXML: &lt;config&gt; with &lt;endpoint name="NSO_AUTH|NSO_READ|NSO_TRANSFORMATION" url="..."/&gt;
    /// and optional &lt;request write="true" path="..."/&gt; / &lt;response write="true" path="..."/&gt;.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class PELLATEC_NSOWS : _ICLS_NSOWS
    {
        static readonly DateTime Epoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);

        string username = "";
        string password = "";
        string configurationXML = "";
        bool writerequest = false;
        bool writeresponse = false;
        private AuthObject objAuth = new AuthObject();

        public PELLATEC_NSOWS()
        {
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
        }

        public string Username { get { return username; } set { username = value; } }
        public string Password { get { return password; } set { password = value; } }
        public string ConfigXML { get { return configurationXML; } set { configurationXML = value; } }
        public bool WriteRequest { get { return writerequest; } set { writerequest = value; } }
        public bool WriteResponse { get { return writeresponse; } set { writeresponse = value; } }

        public void Login(ref string versioneservizio, ref string token, ref string error)
        {
            try
            {
                error = "";
                var client = new RestClient(GetBaseUrl("NSO_AUTH"));
                client.AddDefaultHeader("accept", "*/*");
                client.AddDefaultHeader("Content-Type", "application/json");

                var nonceRequest = new RestRequest("/v2/nonces", Method.POST);
                nonceRequest.RequestFormat = DataFormat.Json;
                nonceRequest.AddJsonBody(new { username = Username });
                var nonceResponse = Execute(client, nonceRequest, "login_nonce");
                NonceObject nonceObj = JsonConvert.DeserializeObject<NonceObject>(nonceResponse.Content);

                // sha256hex(sha256hex(lower(user) + lower(password)) + nonce), as the other hub clients.
                string digest = getHashSha256(getHashSha256(Username.ToLower() + Password.ToLower()) + nonceObj.nonce);

                var tokenRequest = new RestRequest("/v2/tokens", Method.POST);
                tokenRequest.RequestFormat = DataFormat.Json;
                tokenRequest.AddJsonBody(new { username = Username, password = digest });
                var tokenResponse = Execute(client, tokenRequest, "login_token");
                TokenObject tokenObj = JsonConvert.DeserializeObject<TokenObject>(tokenResponse.Content);
                if (string.IsNullOrEmpty(tokenObj.accessToken))
                    throw new Exception("Errore: access token non valido");

                objAuth.id = Username;
                objAuth.securityToken = tokenObj.accessToken;
                token = tokenObj.accessToken;
                versioneservizio = "1.0";
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        /// <summary>
        /// Adds one PELLATEC_NSODOCUMENTO (without content) per order received by RecipientId since
        /// DataInizioInterrogazione, following the continuation tokens of the pages.
        /// </summary>
        public void ListOrders(String RecipientId, DateTime DataInizioInterrogazione, ref PELLATEC_COLLECTIONS ElencoDocumenti, ref string error)
        {
            try
            {
                error = "";
                if (ElencoDocumenti == null)
                    ElencoDocumenti = new PELLATEC_COLLECTIONS();

                var client = CreateReadClient();
                long lastTimestampFrom = (long)(DataInizioInterrogazione.ToUniversalTime() - Epoch).TotalMilliseconds;
                object continuationToken = null;
                do
                {
                    var request = new RestRequest("/v1/orders", Method.GET);
                    request.AddQueryParameter("ownerId", RecipientId);
                    request.AddQueryParameter("lastTimestampFrom", lastTimestampFrom.ToString(CultureInfo.InvariantCulture));
                    if (continuationToken != null)
                        request.AddQueryParameter("continuationToken", continuationToken.ToString());
                    request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());

                    var response = Execute(client, request, "listorders");
                    OrdersListDto page = JsonConvert.DeserializeObject<OrdersListDto>(response.Content);

                    if (page.Embedded != null && page.Embedded.orderList != null)
                    {
                        foreach (Element element in page.Embedded.orderList)
                        {
                            var documento = new PELLATEC_NSODOCUMENTO();
                            documento.HubId = element.hubId;
                            if (element.order != null && element.order.orderDetail != null)
                            {
                                documento.FileDocNum = element.order.orderDetail.id;
                                documento.EndPointId = element.order.orderDetail.endpointId;
                                documento.FileDocData = ParseDate(element.order.orderDetail.issuedAt, documento.FileDocData);
                            }
                            ElencoDocumenti.Add(documento);
                        }
                    }
                    continuationToken = page.page != null && page.page.hasNext ? page.page.continuationToken : null;
                }
                while (continuationToken != null);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        /// <summary>
        /// Adds the order HubId, with its data and its XML content, to ElencoDocumenti.
        /// </summary>
        public void DownloadOrders(String HubId, ref PELLATEC_COLLECTIONS ElencoDocumenti, ref string error)
        {
            try
            {
                error = "";
                if (ElencoDocumenti == null)
                    ElencoDocumenti = new PELLATEC_COLLECTIONS();

                var client = CreateReadClient();

                var detailRequest = new RestRequest("/v1/orders/" + HubId, Method.GET);
                detailRequest.AddHeader("X-Request-ID", Guid.NewGuid().ToString());
                var detailResponse = Execute(client, detailRequest, "orderdetail");
                OrdersDetailDto detail = JsonConvert.DeserializeObject<OrdersDetailDto>(detailResponse.Content);

                var downloadRequest = new RestRequest("/v1/orders/" + HubId + "/download", Method.GET);
                downloadRequest.AddHeader("X-Request-ID", Guid.NewGuid().ToString());
                var downloadResponse = Execute(client, downloadRequest, "downloadorder");

                var documento = new PELLATEC_NSODOCUMENTO();
                documento.HubId = detail.hubId;
                if (detail.order != null && detail.order.orderDetail != null)
                {
                    documento.FileDocNum = detail.order.orderDetail.id;
                    documento.EndPointId = detail.order.orderDetail.endpointId;
                    documento.FileDocData = ParseDate(detail.order.orderDetail.issuedAt, documento.FileDocData);
                }
                documento.Content = downloadResponse.Content;
                ElencoDocumenti.Add(documento);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void TrasformOrder2HTML(string XMLFormatNSOOrder, ref string HTMLFormatNSOOrder, ref string error)
        {
            try
            {
                error = "";
                HTMLFormatNSOOrder = Encoding.UTF8.GetString(Transform(XMLFormatNSOOrder, "/v1/transformations/order2html", "order2html"));
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void TrasformOrder2PDF(String XMLFormatNSOOrder, ref object PDFFormatNSOOrder, ref string error)
        {
            try
            {
                error = "";
                PDFFormatNSOOrder = Transform(XMLFormatNSOOrder, "/v1/transformations/order2pdf", "order2pdf");
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void Terminate()
        {
            objAuth = new AuthObject();
        }

        /// <summary>
        /// Sends the order XML base64-encoded in datain and returns the decoded dataout.
        /// </summary>
        private byte[] Transform(string xml, string resource, string logName)
        {
            var client = new RestClient(GetBaseUrl("NSO_TRANSFORMATION"));
            AddSessionHeaders(client);
            var request = new RestRequest(resource, Method.POST);
            request.RequestFormat = DataFormat.Json;
            request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());
            var body = new NSOOrderTransformationRequestDTO();
            body.datain = Convert.ToBase64String(Encoding.UTF8.GetBytes(xml));
            request.AddParameter("application/json", JsonConvert.SerializeObject(body), ParameterType.RequestBody);

            var response = Execute(client, request, logName);
            NSOOrderTransformationResponseDTO result = JsonConvert.DeserializeObject<NSOOrderTransformationResponseDTO>(response.Content);
            return Convert.FromBase64String(result.dataout);
        }

        private RestClient CreateReadClient()
        {
            var client = new RestClient(GetBaseUrl("NSO_READ"));
            AddSessionHeaders(client);
            return client;
        }

        private void AddSessionHeaders(RestClient client)
        {
            client.AddDefaultHeader("accept", "*/*");
            client.AddDefaultHeader("Authorization", "Bearer " + objAuth.securityToken);
            client.AddDefaultHeader("X-User-ID", objAuth.id ?? "");
        }

        /// <summary>
        /// Up to 10 attempts (the first at once, the others after 100-900 ms); throws on the tenth
        /// failure. Request and response are written to the ConfigXML folders when they are on.
        /// </summary>
        private IRestResponse Execute(RestClient client, RestRequest request, string logName)
        {
            ReadLogConfig();
            if (WriteRequest)
                SerializeRequest(request, client, "request_" + logName + ".xml");

            IRestResponse response = null;
            for (int numRetry = 1; numRetry <= 10; numRetry++)
            {
                RitardoRandom(numRetry);
                response = client.Execute(request);
                if (WriteResponse)
                    SerializeResponse(response, "response_" + logName + ".xml");
                if (response.StatusCode == HttpStatusCode.OK)
                    return response;
            }
            throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode,
                string.IsNullOrEmpty(response.ErrorMessage) ? response.Content : response.ErrorMessage));
        }

        static void RitardoRandom(int numTentativo)
        {
            if (numTentativo > 1)
            {
                Random rnd = new Random();
                Thread.Sleep(rnd.Next(1, 10) * 100);
            }
        }

        private static DateTime ParseDate(string value, DateTime fallback)
        {
            DateTime result;
            return DateTime.TryParse(value, CultureInfo.InvariantCulture, DateTimeStyles.None, out result) ? result : fallback;
        }

        private string GetBaseUrl(string endPointName)
        {
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.LoadXml(configurationXML);
            XmlNode node = xmlDoc.SelectSingleNode("config/endpoint[@name='" + endPointName + "']");
            if (node == null || node.Attributes["url"] == null)
                throw new Exception("Endpoint " + endPointName + " non configurato");
            return node.Attributes["url"].Value;
        }

        private string pathRequest = "";
        private string pathResponse = "";

        private void ReadLogConfig()
        {
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.LoadXml(configurationXML);
            XmlNode request = xmlDoc.SelectSingleNode("config/request[@write='true']");
            XmlNode response = xmlDoc.SelectSingleNode("config/response[@write='true']");
            WriteRequest = request != null;
            pathRequest = request != null && request.Attributes["path"] != null ? request.Attributes["path"].Value : "";
            WriteResponse = response != null;
            pathResponse = response != null && response.Attributes["path"] != null ? response.Attributes["path"].Value : "";
        }

        void SerializeRequest(RestRequest request, RestClient client, string fileName)
        {
            if (!Directory.Exists(pathRequest))
                return;
            var req = new
            {
                resource = request.Resource,
                parameters = request.Parameters.Select(parameter => new
                {
                    name = parameter.Name,
                    value = parameter.Name == "Authorization" ? (object)"***" : parameter.Value,
                    type = parameter.Type.ToString()
                }),
                method = request.Method.ToString(),
                uri = client.BuildUri(request),
            };
            File.WriteAllText(Path.Combine(pathRequest, fileName), JsonConvert.SerializeObject(req));
        }

        void SerializeResponse(IRestResponse response, string fileName)
        {
            if (Directory.Exists(pathResponse))
                File.WriteAllText(Path.Combine(pathResponse, fileName), response.Content);
        }

        private static string getHashSha256(string text)
        {
            byte[] hash = new SHA256Managed().ComputeHash(Encoding.ASCII.GetBytes(text));
            return string.Concat(hash.Select(x => x.ToString("x2")));
        }
    }
}
