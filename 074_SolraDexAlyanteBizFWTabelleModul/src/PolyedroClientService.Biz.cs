/*
 * Calls a remote REST service under a short-lived token. The constructor loads the authentication
 * service record, and SetServiceType loads the record of the target service. Execute first obtains
 * a token through GetTokenAuth, which logs in with the stored user, password and company. It then
 * sends the request with that token in a header and returns the deserialized 200 response. The
 * token is cleared after every Execute, so each call logs in again. Execute reads the target
 * record's Url, so SetServiceType must run before it.
 */
using System;
using System.Net;
using Newtonsoft.Json;
using RestSharp;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.Alyante.Security;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
	public class PolyedroClientService : IPolyedroClientService, IServiceActivation
    {
		protected static readonly SolraDex.AlyCE.Shared.Diagnostics.ILogManager Logger = SolraDex.AlyCE.Common.Diagnostics.LogManager.Current;
        /// <summary>
        /// Runs once per instance: the authentication record read here backs every later
        /// GetTokenAuth call.
        /// </summary>
        public PolyedroClientService()
		{
			var factory = new BizFactory();
			IPolyedroWSFWBiz biz = factory.CreateBiz<IPolyedroWSFWBiz>();
			var key = biz.CreateKey();            
			key.Idservizio = (short)Services.Authenticate;
			polyedroAuthWS = biz.Read(key);
		}

        /// <summary>
        /// Replaces only the target record, so one instance can call several services in turn; the
        /// authentication record stays the one read in the constructor.
        /// </summary>
        public void SetServiceType(int service)
        {
            var factory = new BizFactory();
            IPolyedroWSFWBiz biz = factory.CreateBiz<IPolyedroWSFWBiz>();
            var key = biz.CreateKey();
            key.Idservizio = Convert.ToInt16(service);
            polyedroWS = biz.Read(key);
		}

		public T Execute<T>(RestRequest request, Object body = null) where T : new()
		{
			if (request == null)
				throw new ArgumentNullException("request");

			if (string.IsNullOrEmpty(this.polyedroAuthWS.Userauth))
				throw new InvalidOperationException("Expected NOT NULL Userauth of PolyedroWSFW");

			// Besides checking, this call fills the tokenAuth field that the header below reads.
			if (string.IsNullOrEmpty(this.GetTokenAuth()))
				throw new InvalidOperationException("Expected NOT NULL TokenAuth");

			if (string.IsNullOrEmpty(this.polyedroWS.Url))
				throw new InvalidOperationException("Expected NOT NULL Url of PolyedroWSFW");

			var client = new RestClient();
			client.BaseUrl = new Uri(polyedroWS.Url);

			request.AddHeader("X-TS-TOKEN", tokenAuth);
			request.AddHeader("Content-Type", "application/json; charset=utf-8");
            // RestSharp 106.10 and later leave a new request without a serializer.
            request.JsonSerializer = request.JsonSerializer ?? new RestSharp.Serialization.Json.JsonSerializer();
            request.JsonSerializer.ContentType = "application/json; charset=utf-8";

			if (body != null)
			{
				// The body is serialized with Newtonsoft, not the request's JsonSerializer, and
				// sent as the raw request body; at debug level the full body is logged.
				var jsonBody = JsonConvert.SerializeObject(body);
				if (Logger.IsDebugEnabled())
				{
					Logger.Debug($"request: {request.Resource} body: {jsonBody}");
				}
				request.AddParameter("application/json; charset=utf-8;", jsonBody, ParameterType.RequestBody);
			}
			
			var response = client.Execute<T>(request);

			// Cleared right after the call and before the status checks, so the next Execute logs
			// in again even when this one fails.
			tokenAuth = "";

			if (response.ErrorException != null)
			{
				string message = $"Status error in Execute: {response.ErrorMessage} url: {polyedroWS.Url}";                
				throw new InvalidOperationException(message, response.ErrorException);
			}

			// Anything but exactly 200 throws, including other 2xx codes such as 201 or 204; the
			// response content goes into the message.
			if (response.StatusCode != HttpStatusCode.OK)
			{
				string message = $"Status error in Execute: {response.StatusDescription} url: {polyedroWS.Url} - Content: {response.Content}";
				throw new InvalidOperationException(message);
			}

			return response.Data;
		}

		public string GetTokenAuth()
		{
			// A token cached in tokenAuth is reused without a login.
			if (!string.IsNullOrEmpty(tokenAuth))
				return tokenAuth;

			if (string.IsNullOrEmpty(polyedroAuthWS.Userauth))
				throw new InvalidOperationException("Expected NOT NULL Userauth of PolyedroWSFW");

			if (string.IsNullOrEmpty(polyedroAuthWS.Pwdauth))
				throw new InvalidOperationException("Expected NOT NULL Pwdauth of PolyedroWSFW");

			if (string.IsNullOrEmpty(polyedroAuthWS.Url))
				throw new InvalidOperationException("Expected NOT NULL Url of PolyedroWSFW");

			var client = new RestClient();
			client.BaseUrl = new Uri(polyedroAuthWS.Url);

			var requestAuthLogin = new RestRequest("auth/login", Method.GET);
			requestAuthLogin.AddParameter("username", polyedroAuthWS.Userauth);
            string pwd = polyedroAuthWS.Pwdauth;
            // A password starting with this prefix is stored encrypted and is decrypted before
            // sending; any other value is sent as stored.
            if(!string.IsNullOrEmpty(pwd) && pwd.StartsWith("ô§W"))
            {
                PasswordStorage ps = new PasswordStorage();
                pwd = ps.XORDecrypt(polyedroAuthWS.Pwdauth);
            }

            requestAuthLogin.AddParameter("password", pwd);
			requestAuthLogin.AddParameter("company", companyAuth);

			var response = client.Execute<ResponseAuthLogin>(requestAuthLogin);
			if (response.ErrorException != null)
			{
				String message = response.ErrorMessage;
                throw new InvalidOperationException(message, response.ErrorException);
			}

			// On a non-OK status the message is built from the fault fields that RestSharp
			// deserialized from the error body.
			if (response.StatusCode == HttpStatusCode.OK)
				tokenAuth = response.Data.Token;
			else
			{
				string message = $"Status error in GetTokenAuth: {response.Data.Faultcode} {response.Data.Faultstring}";
				throw new InvalidOperationException(message);
			}

			return tokenAuth;
		}

        /// <summary>
        /// Shape of the login response: Token on success, Faultcode and Faultstring on failure.
        /// </summary>
        internal class ResponseAuthLogin
        {
            public string Token { get; set; }
            public string Login_id { get; set; }
            public string Faultcode { get; set; }
            public string Faultstring { get; set; }
        }
		
        protected string tokenAuth; 
		/// <summary>
		/// Sent as the company parameter of every login.
		/// </summary>
		protected int companyAuth = 1;
		protected PolyedroWSFW polyedroAuthWS;
		protected PolyedroWSFW polyedroWS;
    }
}
