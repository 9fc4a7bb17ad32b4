using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;

namespace VELBEBEX
{
    /// <summary>
    /// COM client of the traded-invoices service (missing class, written from _ICLS_INVTRADWS on the
    /// pattern of the sister hub clients: nonce/token login, v3 token, company lookup). Reads go to
    /// Endpoint_read (/v1/status, /v1/overview, /v1/traded-invoices). Failures come back in error.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CLS_INVTRADWS : _ICLS_INVTRADWS
    {
        private static readonly JsonSerializerSettings NoDates = new JsonSerializerSettings { DateParseHandling = DateParseHandling.None };

        private string securityToken = "";
        private string albenixId = "";

        public string ConfigXML { get; set; } = "";
        public string Password { get; set; } = "";
        public string Username { get; set; } = "";
        public string Endpoint_login { get; set; } = "";
        public string Endpoint_regV3 { get; set; } = "";
        public string Endpoint_read { get; set; } = "";
        public bool WriteRequest { get; set; }
        public bool WriteResponse { get; set; }
        public string PathRequest { get; set; } = "";
        public string PathResponse { get; set; } = "";

        public CLS_INVTRADWS()
        {
            ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;
        }

        /// <summary>
        /// Logs in and looks up the company ReqObj.aziendaId, whose id goes into RespObj.albenixId.
        /// </summary>
        public void Login(ref LoginRequestDTO ReqObj, ref LoginResponseDTO RespObj, ref string error)
        {
            try
            {
                error = "";
                string idCorrelation = string.IsNullOrEmpty(ReqObj.idCorrelation) ? Guid.NewGuid().ToString() : ReqObj.idCorrelation;
                string idRequest = string.IsNullOrEmpty(ReqObj.idRequest) ? Guid.NewGuid().ToString() : ReqObj.idRequest;
                string v2Token, refreshToken;
                GetTokens(idCorrelation, idRequest, out v2Token, out refreshToken);

                var request = Authorized(new RestRequest("/v3/items/", Method.GET), "");
                request.AddHeader("X-Correlation-ID", idCorrelation);
                request.AddQueryParameter("fulltext.classifiers", "COMPANY");
                request.AddQueryParameter("identifier.taxId", ReqObj.aziendaId);
                request.AddQueryParameter("identifier.taxRegion", "IT");
                request.AddQueryParameter("packageType", "BASE");
                request.AddQueryParameter("pagination.itemsPerPage", "20");
                request.AddQueryParameter("pagination.pageNumber", "0");
                JObject items = Parse(Send(new RestClient(Endpoint_regV3), request, "login_regv3"));
                if (items["items"] == null || !items["items"].Any())
                    throw new Exception("Errore nel recupero dell'albenixId con i parametri utilizzati");
                albenixId = items.SelectToken("items[0].item.base.id").ToString();

                ReqObj.versioneservizio = "1.0";
                RespObj.token = v2Token;
                RespObj.accessToken = securityToken;
                RespObj.refreshToken = refreshToken;
                RespObj.albenixId = albenixId;
                RespObj.idCorrelation = idCorrelation;
                RespObj.idRequest = idRequest;
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        /// <summary>
        /// Login with the credentials alone: returns the access token, no company lookup.
        /// </summary>
        public void Login_cf(ref string versioneservizio, ref string token, ref string error)
        {
            try
            {
                error = "";
                string v2Token, refreshToken;
                GetTokens(Guid.NewGuid().ToString(), Guid.NewGuid().ToString(), out v2Token, out refreshToken);
                token = securityToken;
                versioneservizio = "1.0";
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void ServiceStatus(ref ServiceStatusRequestDTO ReqObj, ref ServiceStatusResponseDTO RespObj, ref string error)
        {
            try
            {
                error = "";
                var request = Authorized(new RestRequest("/v1/status", Method.GET), ReqObj.token);
                request.AddQueryParameter("supplierAlbenixId", ReqObj.supplierAlbenixId);
                RespObj = Parse(Send(new RestClient(Endpoint_read), request, "servicestatus")).ToObject<ServiceStatusResponseDTO>();
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void Overview(ref OverviewRequestDTO ReqObj, ref OverviewResponseDTO RespObj, ref string error)
        {
            try
            {
                error = "";
                var request = Authorized(new RestRequest("/v1/overview", Method.GET), ReqObj.token);
                request.AddQueryParameter("supplierAlbenixId", ReqObj.supplierAlbenixId);
                RespObj = Parse(Send(new RestClient(Endpoint_read), request, "overview")).ToObject<OverviewResponseDTO>();
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        /// <summary>
        /// One page of the supplier's traded invoices (after/first page them). Each element of the
        /// answer's items is flattened into a TradedInvoicesResponse: result_supplier_name is
        /// result.supplier.name, and so on.
        /// </summary>
        public _TradedInvoicesResponseDTO TradedInvoices(ref TradedInvoicesRequestDTO ReqObj, ref string error)
        {
            var rows = new List<TradedInvoicesResponse>();
            bool hasNextPage = false;
            string endCursor = "";
            int totalRows = 0;
            try
            {
                error = "";
                var request = Authorized(new RestRequest("/v1/traded-invoices", Method.GET), ReqObj.token);
                request.AddQueryParameter("supplierAlbenixId", ReqObj.supplierAlbenixId);
                if (!string.IsNullOrEmpty(ReqObj.modifiedSince))
                    request.AddQueryParameter("modifiedSince", ReqObj.modifiedSince);
                if (!string.IsNullOrEmpty(ReqObj.after))
                    request.AddQueryParameter("after", ReqObj.after);
                if (!string.IsNullOrEmpty(ReqObj.first))
                    request.AddQueryParameter("first", ReqObj.first);
                JObject answer = Parse(Send(new RestClient(Endpoint_read), request, "tradedinvoices"));

                var properties = typeof(TradedInvoicesResponse).GetProperties();
                foreach (JToken item in answer["items"] ?? new JArray())
                {
                    var row = new TradedInvoicesResponse();
                    foreach (var property in properties)
                    {
                        JToken value = item.SelectToken(property.Name.Replace('_', '.'));
                        if (value != null && value.Type != JTokenType.Null)
                            property.SetValue(row, value.ToObject(property.PropertyType), null);
                    }
                    rows.Add(row);
                }
                hasNextPage = (bool?)answer.SelectToken("pageInfo.hasNextPage") ?? false;
                endCursor = (string)answer.SelectToken("pageInfo.endCursor") ?? "";
                totalRows = (int?)answer["totalRows"] ?? rows.Count;
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
            return new TradedInvoicesResponseDTO(rows, hasNextPage, endCursor, totalRows);
        }

        public string getHashSha256(string text)
        {
            byte[] hash = new SHA256Managed().ComputeHash(Encoding.ASCII.GetBytes(text));
            return string.Concat(hash.Select(x => x.ToString("x2")));
        }

        public byte[] base64Bynary(byte[] file)
        {
            return Encoding.ASCII.GetBytes(Convert.ToBase64String(file));
        }

        /// <summary>
        /// Nonce, v2 token with the digest sha256(sha256(lower(user)+lower(password)) + nonce), then
        /// the expiring v3 token that the reads carry.
        /// </summary>
        private void GetTokens(string idCorrelation, string idRequest, out string v2Token, out string refreshToken)
        {
            var client = new RestClient(Endpoint_login);
            client.AddDefaultHeader("Accept", "*/*");
            client.AddDefaultHeader("X-Correlation-ID", idCorrelation);
            client.AddDefaultHeader("X-Request-ID", idRequest);

            var nonceRequest = new RestRequest("/v2/nonces", Method.POST);
            nonceRequest.AddJsonBody(new { login = Username });
            string nonce = (string)Parse(Send(client, nonceRequest, "login_nonce"))["nonce"];

            var tokenRequest = new RestRequest("/v2/tokens", Method.POST);
            tokenRequest.AddJsonBody(new { login = Username, digest = getHashSha256(getHashSha256(Username.ToLower() + Password.ToLower()) + nonce) });
            v2Token = (string)Parse(Send(client, tokenRequest, "login_token"))["accessToken"];

            var v3Request = new RestRequest("/v3/tokens?type=expiring", Method.POST);
            v3Request.AddJsonBody(new { token = v2Token });
            JObject v3 = Parse(Send(client, v3Request, "login_v3token"));
            if (string.IsNullOrEmpty((string)v3["accessToken"]))
                throw new Exception("Errore: access token non valido");
            securityToken = (string)v3["accessToken"];
            refreshToken = (string)v3["refreshToken"];
        }

        private RestRequest Authorized(RestRequest request, string token)
        {
            request.AddHeader("Accept", "*/*");
            request.AddHeader("Authorization", "Bearer " + (string.IsNullOrEmpty(token) ? securityToken : token));
            request.AddHeader("X-User-ID", Username);
            request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());
            return request;
        }

        private static JObject Parse(IRestResponse response)
        {
            return JsonConvert.DeserializeObject<JObject>(response.Content, NoDates);
        }

        /// <summary>
        /// Writes the request and the answer to PathRequest / PathResponse when asked; any status
        /// other than 200 throws with the service's text.
        /// </summary>
        private IRestResponse Send(RestClient client, RestRequest request, string logName)
        {
            if (WriteRequest && Directory.Exists(PathRequest))
            {
                var dump = new
                {
                    resource = request.Resource,
                    parameters = request.Parameters.Select(p => new { name = p.Name, value = p.Name == "Authorization" ? (object)"***" : p.Value, type = p.Type.ToString() }),
                    method = request.Method.ToString(),
                    uri = client.BuildUri(request)
                };
                File.WriteAllText(Path.Combine(PathRequest, "request_" + logName + ".json"), JsonConvert.SerializeObject(dump));
            }
            var response = client.Execute(request);
            if (WriteResponse && Directory.Exists(PathResponse))
                File.WriteAllText(Path.Combine(PathResponse, "response_" + logName + ".json"), response.Content ?? "");
            if (response.StatusCode != HttpStatusCode.OK)
                throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode,
                    string.IsNullOrEmpty(response.Content) ? response.ErrorMessage : response.Content));
            return response;
        }
    }
}
