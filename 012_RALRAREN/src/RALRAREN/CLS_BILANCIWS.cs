using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;

namespace RALRAREN
{
    /// <summary>
    /// COM client of the financial-statements ("Bilanci") service (missing class, written from
    /// _ICLS_BILANCIWS on the pattern of the BankLink client: nonce/token login, v3 token and
    /// company lookup). Each Endpoint_ property is the full address of its call; SitCont_Full uses
    /// Endpoint_SitCont_1 with full=true. Failures come back in error, nothing is thrown.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CLS_BILANCIWS : _ICLS_BILANCIWS
    {
        private static readonly JsonSerializerSettings NoDates = new JsonSerializerSettings { DateParseHandling = DateParseHandling.None };

        private AuthObject objAuth = new AuthObject { appName = "TS010" };
        private string albenixId = "";

        public string ConfigXML { get; set; } = "";
        public string Password { get; set; } = "";
        public string Username { get; set; } = "";
        public string Endpoint_login { get; set; } = "";
        public string Endpoint_regV3 { get; set; } = "";
        public string Endpoint_info { get; set; } = "";
        public string Endpoint_upload { get; set; } = "";
        public string Endpoint_delete { get; set; } = "";
        public string Endpoint_upload_cashflow { get; set; } = "";
        public string Endpoint_delete_cashflow { get; set; } = "";
        public string Endpoint_analyses { get; set; } = "";
        public string Endpoint_SitCont_1 { get; set; } = "";
        public string Endpoint_SitCont_2 { get; set; } = "";

        public CLS_BILANCIWS()
        {
            ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;
        }

        /// <summary>
        /// sha256(sha256(lower(user)+lower(password)) + nonce) gets the v2 token, which is exchanged
        /// for an expiring v3 token; the company (ReqObj.aziendaId) is then looked up for its id.
        /// </summary>
        public void Login(ref LoginRequestDTO ReqObj, ref LoginResponseDTO RespObj, ref string error)
        {
            try
            {
                error = "";
                string idCorrelation = ReqObj.idCorrelation == "" ? Guid.NewGuid().ToString() : ReqObj.idCorrelation;
                string idRequest = ReqObj.idRequest == "" ? Guid.NewGuid().ToString() : ReqObj.idRequest;

                var client = new RestClient(Endpoint_login);
                client.AddDefaultHeader("Accept", "*/*");
                client.AddDefaultHeader("X-App-Name", objAuth.appName);
                client.AddDefaultHeader("X-Correlation-ID", idCorrelation);
                client.AddDefaultHeader("X-Request-ID", idRequest);

                var nonceRequest = new RestRequest("/v2/nonces", Method.POST);
                nonceRequest.AddJsonBody(new { login = Username });
                NonceObject nonce = JsonConvert.DeserializeObject<NonceObject>(Send(client, nonceRequest).Content);

                var tokenRequest = new RestRequest("/v2/tokens", Method.POST);
                tokenRequest.AddJsonBody(new { login = Username, digest = getHashSha256(getHashSha256(Username.ToLower() + Password.ToLower()) + nonce.nonce) });
                TokenObject v2 = JsonConvert.DeserializeObject<TokenObject>(Send(client, tokenRequest).Content);

                var v3Request = new RestRequest("/v3/tokens?type=expiring", Method.POST);
                v3Request.AddJsonBody(new { token = v2.accessToken });
                TokenObject v3 = JsonConvert.DeserializeObject<TokenObject>(Send(client, v3Request).Content);
                if (string.IsNullOrEmpty(v3.accessToken))
                    throw new Exception("Errore: access token non valido");

                objAuth.id = Username;
                objAuth.securityToken = v3.accessToken;

                var regClient = new RestClient(Endpoint_regV3);
                var regRequest = Authorized(new RestRequest("/v3/items/", Method.GET), "", idCorrelation, idRequest);
                regRequest.AddQueryParameter("fulltext.classifiers", "COMPANY");
                regRequest.AddQueryParameter("identifier.taxId", ReqObj.aziendaId);
                regRequest.AddQueryParameter("identifier.taxRegion", "IT");
                regRequest.AddQueryParameter("packageType", "BASE");
                regRequest.AddQueryParameter("pagination.itemsPerPage", "20");
                regRequest.AddQueryParameter("pagination.pageNumber", "0");
                JObject items = JsonConvert.DeserializeObject<JObject>(Send(regClient, regRequest).Content, NoDates);
                if (items["items"] == null || !items["items"].Any())
                    throw new Exception("Errore nel recupero dell'albenixId con i parametri utilizzati");
                albenixId = items.SelectToken("items[0].item.base.id").ToString();

                ReqObj.versioneservizio = "1.0";
                RespObj.token = v2.accessToken;
                RespObj.accessToken = v3.accessToken;
                RespObj.refreshToken = v3.refreshToken;
                RespObj.albenixId = albenixId;
                RespObj.idCorrelation = idCorrelation;
                RespObj.idRequest = idRequest;
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void Info(ref InfoResponseDTO RespObj, ref string error)
        {
            try
            {
                error = "";
                var response = Send(new RestClient(Endpoint_info), Authorized(new RestRequest(Method.GET), "", "", ""));
                RespObj = JsonConvert.DeserializeObject<InfoResponseDTO>(response.Content, NoDates);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void FinStatementInsert(ref FinStatInsRequestDTO ReqObj, ref FinStatInsResponseDTO RespObj, ref string error)
        {
            try
            {
                error = "";
                var request = Authorized(new RestRequest(Method.POST), ReqObj.token, ReqObj.idCorrelation, ReqObj.idRequest);
                request.AddJsonBody(new { transmitterId = ReqObj.transmitterId, itemId = ReqObj.itemId, document = ReqObj.document });
                RespObj = JsonConvert.DeserializeObject<FinStatInsResponseDTO>(Send(new RestClient(Endpoint_upload), request).Content);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void FinStatementDelete(ref FinStatDelRequestDTO ReqObj, ref string error)
        {
            try
            {
                error = "";
                Delete(Endpoint_delete, ReqObj);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void TreasuryDataInsert(ref TreasuryDataInsRequestDTO ReqObj, ref TreasuryDataInsResponseDTO RespObj, ref string error)
        {
            try
            {
                error = "";
                var request = Authorized(new RestRequest(Method.POST), ReqObj.token, ReqObj.idCorrelation, ReqObj.idRequest);
                request.AddJsonBody(new { transmitterId = ReqObj.transmitterId, itemId = ReqObj.itemId, statementId = ReqObj.statementId, document = ReqObj.document });
                RespObj = JsonConvert.DeserializeObject<TreasuryDataInsResponseDTO>(Send(new RestClient(Endpoint_upload_cashflow), request).Content);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void TreasuryDataDelete(ref TreasuryDataDelRequestDTO ReqObj, ref string error)
        {
            try
            {
                error = "";
                Delete(Endpoint_delete_cashflow, ReqObj);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        /// <summary>
        /// Lists the analyses of the company: one AnalysesResponse per element of the answer's array.
        /// </summary>
        public _AnalysesResponseDTO Analyses(ref AnalysesRequestDTO ReqObj, ref string error)
        {
            var list = new List<AnalysesResponse>();
            try
            {
                error = "";
                var request = Authorized(new RestRequest(Method.GET), ReqObj.token, ReqObj.idCorrelation, ReqObj.idRequest);
                request.AddQueryParameter("ownerId", ReqObj.ownerId);
                request.AddQueryParameter("itemId", ReqObj.itemId);
                JObject answer = JsonConvert.DeserializeObject<JObject>(Send(new RestClient(Endpoint_analyses), request).Content, NoDates);
                JToken rows = answer.First != null ? answer.First.First : null;
                if (rows != null)
                    list.AddRange(rows.Select(row => row.ToObject<AnalysesResponse>()));
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
            return new AnalysesResponseDTO(list, list.Count);
        }

        public void SitCont_1(ref SitCont1RequestDTO ReqObj, ref SitCont1ResponseDTO RespObj, ref string error)
        {
            try
            {
                error = "";
                RespObj = SitCont<SitCont1ResponseDTO>(Endpoint_SitCont_1, ReqObj, false);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void SitCont_2(ref SitCont2RequestDTO ReqObj, ref SitCont2ResponseDTO RespObj, ref string error)
        {
            try
            {
                error = "";
                RespObj = SitCont<SitCont2ResponseDTO>(Endpoint_SitCont_2, ReqObj, false);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

        public void SitCont_Full(ref SitContFullRequestDTO ReqObj, ref SitContFullResponseDTO RespObj, ref string error)
        {
            try
            {
                error = "";
                RespObj = SitCont<SitContFullResponseDTO>(Endpoint_SitCont_1, ReqObj, true);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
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

        public object Base64ToPDF(string base64Content)
        {
            return Convert.FromBase64String(base64Content);
        }

        /// <summary>
        /// The SitCont services take the request (content, appClientName, apiKey) as JSON and answer
        /// with the report in content.
        /// </summary>
        private T SitCont<T>(string endpoint, object request, bool full)
        {
            var restRequest = new RestRequest(Method.POST);
            if (full)
                restRequest.AddQueryParameter("full", "true");
            restRequest.AddJsonBody(request);
            return JsonConvert.DeserializeObject<T>(Send(new RestClient(endpoint), restRequest).Content, NoDates);
        }

        private void Delete(string endpoint, _FinStatDelRequestDTO req)
        {
            var request = Authorized(new RestRequest(req.statementId, Method.DELETE), req.token, req.idCorrelation, req.idRequest);
            request.AddQueryParameter("transmitterId", req.transmitterId);
            request.AddQueryParameter("itemId", req.itemId);
            Send(new RestClient(endpoint.TrimEnd('/') + "/"), request);
        }

        /// <summary>
        /// The caller's token wins over the one of the last Login; empty ids get a new GUID.
        /// </summary>
        private RestRequest Authorized(RestRequest request, string token, string idCorrelation, string idRequest)
        {
            request.AddHeader("Accept", "*/*");
            request.AddHeader("Authorization", "Bearer " + (string.IsNullOrEmpty(token) ? objAuth.securityToken : token));
            request.AddHeader("X-App-Name", objAuth.appName);
            request.AddHeader("X-User-ID", objAuth.id ?? "");
            request.AddHeader("X-Item-ID", albenixId);
            request.AddHeader("X-Correlation-ID", string.IsNullOrEmpty(idCorrelation) ? Guid.NewGuid().ToString() : idCorrelation);
            request.AddHeader("X-Request-ID", string.IsNullOrEmpty(idRequest) ? Guid.NewGuid().ToString() : idRequest);
            return request;
        }

        /// <summary>
        /// 200, 201, 202 and 204 are answers; anything else throws with the service's text.
        /// </summary>
        private static IRestResponse Send(RestClient client, RestRequest request)
        {
            var response = client.Execute(request);
            int status = (int)response.StatusCode;
            if (status < 200 || status > 204)
                throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode,
                    string.IsNullOrEmpty(response.Content) ? response.ErrorMessage : response.Content));
            return response;
        }
    }
}
