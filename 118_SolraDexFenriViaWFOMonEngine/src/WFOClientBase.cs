/*
 * Reads settings for two services (ids 4 and 5) from FW90_TPSERVICES, logs in to get a token, and
 * sends HTTP requests with RestSharp. LoadParams has to run before any call, because every request
 * method reads the URLs, credentials and tokens it stores in fields. Execute POSTs a JSON body to
 * the url of service 5, using a login token from GetTokenAuth that is cleared after every call.
 * ExecuteLoad GETs from urlServizio using the stored wfo-token instead of a login. CheckSolnoVio
 * probes the root of urlServizio.
 */
using NLog;
using Dapper;
using RestSharp;
using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Net;
using System.Text;
using System.Web;

namespace SolraDex.FenriVia.WFO.MonEngine
{
    /// <summary>
    /// A base client that reads service settings from FW90_TPSERVICES, gets the login token, and
    /// calls the WFO service and the SolnoVio.
    /// </summary>
    public class WFOClientBase
    {

        /// <summary>
        /// Cached login token; GetTokenAuth fills it and Execute empties it after each request, so
        /// every Execute triggers a fresh login.
        /// </summary>
        protected string tokenAuth = null;
        /// <summary>
        /// Comes from the FW90_PWDAUTH column of service 5 and is sent as the wfo-token header by
        /// ExecuteLoad.
        /// </summary>
        protected string tokenServizio = null;
        protected string userAuth = null;
        protected string pwdAuth = null;
        protected string  urlServizio = null;
        /// <summary>
        /// Not assigned here; ExecuteLoad sends it as aziendaId, so it stays -1 unless a subclass
        /// sets it.
        /// </summary>
        protected int aziendaServizio = -1;
        /// <summary>
        /// Sent as the company parameter of the login request, while company below goes into each
        /// request body.
        /// </summary>
        protected int companyAuth = 1;
        protected string company = "teamportal";
        /// <summary>
        /// -1 marks a missing procedure id, and LoadParams rejects it when the service is active.
        /// </summary>
        protected int proceduraId = -1;
        protected int sottoscrizioneId = -1;
        protected string url = "";
        protected string connectionString = "";
        protected const string APPID = "ge";
        protected const short EVENTO_ESEGUI_ID = 92;

        private static NLog.Logger logger = NLog.LogManager.GetCurrentClassLogger();
        protected String urlAuth;
        /// <summary>
        /// Not assigned here; ExecuteLoad sends it as the utente query parameter.
        /// </summary>
        protected String utenteServizio;
        public WFOClientBase()
        {
        }


        /**
         * Restituisce lo status code dopo una chiamata ai WS
         */


        public virtual int StatusCode { get; protected set; }

        public virtual string ErrorDescription { get; protected set; }

        /// <summary>
        /// Set by LoadParams from FW90_FLGATTIVO of service 5; it stays false if that row is
        /// absent.
        /// </summary>
        public virtual bool IsActivated { get; protected set; }

        /// <summary>
        /// Never created in this class, so it must be assigned before OpenConnection or LoadParams
        /// runs.
        /// </summary>
        protected SqlConnection conn;

        /**
         * Apre la connessione SQL client
         */
        protected bool OpenConnection()
        {
            bool bRet = true;

            try
            {
                // Opens only when not already open, so repeated calls reuse one connection.
                if (conn.State != ConnectionState.Open)
                    conn.Open();

            }
            catch (Exception ex)
            {
                // Any open failure is logged and rethrown as ArgumentException, so the method
                // either returns true or throws.
                bRet = false;
                logger.Error("OpenConnection: {0}", ex.Message);
                throw new ArgumentException(String.Format("OpenConnection: {0}", ex.Message), ex);
            }
            return bRet;
        }


        protected void CloseConnection()
        {
            try
            {
                // Close errors are swallowed so cleanup never throws.
                if (conn != null && conn.State != ConnectionState.Closed)
                {
                    conn.Close();
                }
            }
            catch (Exception) { }
        }

        /**
        * Carica i parametri dal DB
        */
        protected void LoadParams()
        {
            OpenConnection();

            // Reset first so a missing or inactive service 5 row leaves the client inactive and
            // skips the checks below.
            IsActivated = false;

            var arr = conn.Query<FW90Servizio>(@"
                SELECT FW90_IDSERVIZIO, FW90_URL, FW90_USERAUTH, FW90_PWDAUTH, FW90_IDPROCEDURATP,
                    FW90_URLSERVIZIOWFO, FW90_IDWFO, FW90_FLGATTIVO
                    FROM FW90_TPSERVICES WITH (NOLOCK) WHERE FW90_IDSERVIZIO IN (4,5)").ToList();

            // If an id occurs twice, the later row overwrites the earlier values.
            foreach (var client in arr)
            {
                switch (client.FW90_IDSERVIZIO)
                {
                    case 4:
                        // Service 4 supplies the login endpoint and credentials used by
                        // GetTokenAuth.
                        urlAuth = client.FW90_URL;
                        userAuth = client.FW90_USERAUTH;
                        pwdAuth = client.FW90_PWDAUTH;
                        break;
                    case 5:
                        url = client.FW90_URL;
                        // A null procedure id becomes -1, which the activation check turns into
                        // MissingProceduraTP.
                        proceduraId = client.FW90_IDPROCEDURATP ?? -1;
                        tokenServizio = client.FW90_PWDAUTH;
                        urlServizio = client.FW90_URLSERVIZIOWFO;
                        // Appends "wfo" after ensuring one slash, e.g. "x/api" and "x/api/" both
                        // become "x/api/wfo"; CheckSolnoVio relies on this suffix.
                        if (urlServizio != null &&  urlServizio.Length > 0)
                            urlServizio = urlServizio + (urlServizio.Substring(urlServizio.Length - 1) != "/" ? "/" : "") + "wfo";
                        sottoscrizioneId = client.FW90_IDWFO ?? -1;
                        IsActivated = client.FW90_FLGATTIVO == 1;
                        break;
                }
            }

            // Closed before validation, so the exceptions below do not leave the connection open.
            CloseConnection();

            // Checks run only for an active service; an inactive one may have empty settings
            // without error.
            if (IsActivated)
            {
                if (proceduraId == -1)
                    throw new Exception("MissingProceduraTP");
                if (String.IsNullOrEmpty(urlAuth))
                    throw new Exception("MissingUrlTP");
                if (String.IsNullOrEmpty(userAuth))
                    throw new Exception("MissingUsernameTP");
                if (String.IsNullOrEmpty(pwdAuth))
                    throw new Exception("MissingPasswordTP");
                if (String.IsNullOrEmpty(url))
                    throw new Exception("MissingUrlWFO");
                if (String.IsNullOrEmpty(urlServizio))
                    throw new Exception("MissingUrlServizioAlyanteWFO");
            }


        }


        /**
         * Esegue un webservice a seconda dell'oggetto passato (es: TicketMonitor..., Ticket..., Utente)
         */
        protected T Execute<T>(RestRequest request, RequestWFOBase body) where T : new()
        {
            // A caller-supplied utente is kept; only a null one falls back to the login user.
            body.utente = body.utente ?? userAuth;

            body.azienda = company;
            body.applicativo = APPID;

            // RestSharp 106.10 and later leave a new request without a JSON serializer.
            request.JsonSerializer = request.JsonSerializer ?? new RestSharp.Serialization.Json.JsonSerializer();
            // The body is serialized here and the string overload does the sending.
            return Execute<T>(request, request.JsonSerializer.Serialize(body));
        }


        protected T Execute<T>(RestRequest request, string jsonString) where T : new()
        {
            logger.Trace($"Execute start - jsonString: {jsonString}");
            if (String.IsNullOrEmpty(userAuth))
                throw new Exception("MissingUsername");
            // May perform a blocking login request when no token is cached.
            if (String.IsNullOrEmpty(GetTokenAuth()))
                throw new Exception("MissingTokenAuth");
            if (String.IsNullOrEmpty(url))
                throw new Exception("MissingUrlWFO");


            RestClient client = new RestClient();

            client.BaseUrl = new Uri(url);

            // tokenAuth was just filled by GetTokenAuth above.
            request.AddHeader("X-TS-TOKEN", tokenAuth);
            request.AddHeader("Content-Type", "application/json; charset=utf-8");
            request.Method = Method.POST;
            request.JsonSerializer = request.JsonSerializer ?? new RestSharp.Serialization.Json.JsonSerializer();
            request.JsonSerializer.ContentType = "application/json; charset=utf-8";

            logger.Trace($"request: {request.Resource} body: {jsonString}");
            // The JSON string is sent as the raw request body.
            request.AddParameter("application/json; charset=utf-8;", jsonString, ParameterType.RequestBody);

            // questa chiamata e' bloccante.
            var resp = client.Execute<T>(request);
            
            // Cleared whatever the outcome, so the next Execute logs in again.
            tokenAuth = "";

            // Transport failures and non-200 replies both throw ApplicationException, the second
            // one including the response content.
            if (resp.ErrorException != null)
            {
                throw new ApplicationException(String.Format("Status error in Execute: {0} urlWFO: {1}", resp.ErrorMessage, url), resp.ErrorException);
            }
            else
            {
                if (resp.StatusCode != System.Net.HttpStatusCode.OK)
                {
                    throw new ApplicationException(String.Format("Status error in Execute: {0} urlWFO: {1} - Content: {2}", resp.StatusDescription, url, resp.Content));
                }
            }


            // resp.Data is the deserialized T; the new() constraint lets RestSharp create it.
            return resp.Data;
        }

        /// <summary>
        /// Returns the raw response text instead of a typed object, and authenticates with the
        /// stored service token rather than a login.
        /// </summary>
        protected string ExecuteLoad(RestRequest request)
        {
            if (String.IsNullOrEmpty(tokenServizio))
                throw new Exception("MissingTokenServizio");
            if (String.IsNullOrEmpty(urlServizio))
                throw new Exception("MissingUrlWFO");


            RestClient client = new RestClient();

            client.BaseUrl = new Uri(urlServizio);
            request.Method = Method.GET;

            request.AddHeader("wfo-token", tokenServizio);
            // On a GET these parameters go into the query string.
            request.AddParameter("utente", utenteServizio);
            request.AddParameter("aziendaId", aziendaServizio);

            IRestResponse resp = client.Execute(request);
            
            if (resp.ErrorException != null)
            {
                throw new ApplicationException(String.Format("Status error in ExecuteLoad: {0} urlServizio: {1}", resp.ErrorMessage, urlServizio), resp.ErrorException);
            }
            else
            {
                if (resp.StatusCode != System.Net.HttpStatusCode.OK)
                {
                    throw new ApplicationException(String.Format("Status error in ExecuteLoad: {0} wfo-token: {1} urlServizio: {2} responseContent: {3}", resp.StatusDescription, tokenServizio, urlServizio, resp.Content));
                }
            }


            return resp.Content;
        }


        /**
         * Aggiunge il CDATA per info che puo' essere una qualsiasi stringa
         */
        protected string NormalizeXml(string s)
        {
            // Wraps the text in a CDATA section so it can sit inside XML without escaping.
            return string.Format("<![CDATA[{0}]]>", s);
        }


        /**
         * Restituisce il tokenAuth di sicurezza
         */
        protected string GetTokenAuth()
        {
            // A cached token is returned without any network call.
            if (!String.IsNullOrEmpty(tokenAuth))
                return tokenAuth;
            else
            {
                if (String.IsNullOrEmpty(userAuth))
                    throw new Exception("MissingUsername");
                if (String.IsNullOrEmpty(pwdAuth))
                    throw new Exception("MissingPassword");
                if (String.IsNullOrEmpty(urlAuth))
                    throw new Exception("MissingUrlServizioAutenticazione");


                RestClient client = new RestClient();

                client.BaseUrl = new Uri(urlAuth);

                RestRequest request = new RestRequest("auth/login", Method.GET);
                request.AddParameter("username", userAuth);
                request.AddParameter("password", pwdAuth);
                // companyAuth defaults to 1.
                request.AddParameter("company", companyAuth);

                // questa chiamata e' bloccante.
                IRestResponse<ResponseAuthLogin> resp = client.Execute<ResponseAuthLogin>(request);

                if (resp.ErrorException != null)
                    throw new ApplicationException(resp.ErrorMessage, resp.ErrorException);
                else
                {
                    // On 200 the token from the response is stored; other statuses throw with the
                    // fault fields from the response body.
                    if (resp.StatusCode == System.Net.HttpStatusCode.OK)
                        tokenAuth = resp.Data.token;
                    else
                        throw new ApplicationException(String.Format("Status error in GetTokenAuth: {0} {1}", resp.Data.faultcode, resp.Data.faultstring));
                }

                return tokenAuth;
            }
        }


        public virtual bool CheckSolnoVio()
        {
            if (String.IsNullOrEmpty(urlServizio))
                throw new Exception("MissingUrlWFO");


            // Removes the last four characters, the "/wfo" added by LoadParams, e.g. "x/api/wfo"
            // becomes "x/api", to which "api/nancy" is then appended.
            String urlCheck = urlServizio.Substring(0, urlServizio.Length - 4);
            RestClient client = new RestClient();
            client.BaseUrl = new Uri(urlCheck);
            RestRequest request = new RestRequest("api/nancy", Method.GET);

            IRestResponse resp = client.Execute(request);

            HttpStatusCode code = resp.StatusCode;
            // Any status other than 200, including a failed connection, yields false rather than
            // an exception.
            return code == HttpStatusCode.OK;
        }



        /// <summary>
        /// Encodes the UTF-8 bytes, e.g. "ab" becomes "YWI=".
        /// </summary>
        protected static string Base64Encode(string plainText)
        {
            var plainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText);
            return System.Convert.ToBase64String(plainTextBytes);
        }

    }
}
