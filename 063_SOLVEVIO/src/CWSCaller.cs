/*
 * Wraps a set of remote signing and signer-registry REST services behind a COM-visible interface.
 * Initialize logs in once to obtain a bearer token and a cached company identifier. The public
 * calls use the token and the stored init parameters to upload and start a signing job, poll
 * document status, download files, and search or register signers. Every call builds a fresh
 * RestClient with the same default headers and the lazily loaded proxy, and retries up to ten
 * times with a random pause. Failures come back through the ref errori string rather than as
 * exceptions, except from the private Login and RegV3.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Security;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Xml.Linq;
using SolraDex.Alyante.Security;

namespace SOLVEVIO
{
	/// <summary>
	/// Exposed to COM with ClassInterfaceType.None, so no class interface is generated and COM
	/// clients reach this class only through ICWSCaller.
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(true)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class CWSCaller : ICWSCaller, IDisposable
	{
		/// <summary>
		/// Set by Initialize and read by every service call for endpoints, headers and credentials;
		/// Dispose sets it to null.
		/// </summary>
		private CWSCallerInitParameters initParameters;

		/// <summary>
		/// Built at most once from ProxyConfig.xml; stays null when the file is absent, the proxy
		/// type is not an HTTP one, or reading fails before construction.
		/// </summary>
		private WebProxy _proxy;
		/// <summary>
		/// Marks that the config file has already been looked at, so the file is read at most once
		/// per instance even if that read failed.
		/// </summary>
		private bool proxyConfigurato;

		/// <summary>
		/// Lazily loads the proxy shared by every RestClient this class creates; a null result
		/// means requests go out without an explicit proxy.
		/// </summary>
		private WebProxy Proxy
		{
			get
			{
				// The flag is set before parsing, so a malformed file is not parsed again on later
				// calls and they get the same result.
				if (!proxyConfigurato)
				{
					proxyConfigurato = true;
					// Looks in the directory of this assembly with every case-sensitive "LOGISTIC"
					// in the path replaced by "FRAMEWORK"; a path without that text is used
					// unchanged.
					string dirAddon = Path.GetDirectoryName(GetType().Assembly.Location).Replace("LOGISTIC", "FRAMEWORK");
					string pathConfig = Path.Combine(dirAddon, "ProxyConfig.xml");
					if (File.Exists(pathConfig))
					{
						try
						{
							XDocument config = XDocument.Parse(File.ReadAllText(pathConfig));
							// A missing element makes .Value throw a NullReferenceException, which
							// the catch below absorbs, leaving _proxy null.
							string type = config.Element("proxyconfig").Element("type").Value;
							// Only these three type values build a proxy; any other value leaves
							// _proxy null without error.
							if (type == "CURLPROXY_HTTP" || type == "CURLPROXY_HTTP_1_0" || type == "CURLPROXY_HTTPS")
							{
								string url = config.Element("proxyconfig").Element("url").Value;
								if (!string.IsNullOrEmpty(url))
								{
									url = url.Replace("http://", "").Replace("https://", "");
								}
								string port = config.Element("proxyconfig").Element("port").Value;
								string userName = config.Element("proxyconfig").Element("user").Value;
								string password = config.Element("proxyconfig").Element("pwd").Value;

								// An empty port defaults to 80; a non-numeric port makes int.Parse
								// throw, and the proxy stays null through the catch.
								_proxy = new WebProxy(url, string.IsNullOrEmpty(port) ? 80 : int.Parse(port));

								// Credentials are attached only when both user and password are
								// non-empty.
								if (!string.IsNullOrEmpty(userName) && !string.IsNullOrEmpty(password))
								{
									// The stored password is Base64 text, decoded as UTF-8, and
									// the result is then passed through PasswordStorage.XORDecrypt
									// before being used.
									password = this.DecodeBase64ToString(password);
									PasswordStorage pswStorage = new PasswordStorage();
									_proxy.Credentials = new NetworkCredential(userName, pswStorage.XORDecrypt(password));
								}
							}
						}
						catch (Exception)
						{
							// If the failure came after the WebProxy was constructed, e.g. while
							// decoding the password, the proxy is returned without credentials.
							return _proxy;
						}
					}
				}
				return _proxy;
			}
		}

		/// <summary>
		/// Bearer token sent by every call; stays empty until a Login succeeds, in which case
		/// requests carry "Bearer " with nothing after it.
		/// </summary>
		private string token = "";
		/// <summary>
		/// Company identifier filled by RegV3 during Login; once set, later logins on this instance
		/// skip the registry lookup.
		/// </summary>
		private string albenixId;

		private bool disposed = false;

		/// <summary>
		/// Sets the protocols for the whole process through ServicePointManager: the first
		/// assignment replaces whatever was set before, so the result is exactly TLS 1.0, 1.1 and
		/// 1.2.
		/// </summary>
		public CWSCaller()
		{
			//Imposta i protocolli di sicurezza validi per le nuove chiamate
			ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls;
			ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls11;
			ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;
		}

		public string Token
		{
			get
			{
				return this.token;
			}
		}

		/// <summary>
		/// Must be called before any other service method, because they all read initParameters and
		/// token. On a login failure the exception text goes into errori and the token keeps its
		/// previous value. On success errori is left as the caller passed it.
		/// </summary>
		public void Initialize(CWSCallerInitParameters _initParameters, ref string errori)
		{
			this.initParameters = _initParameters;
			try
			{
				this.token = this.Login();
			}
			catch (Exception e)
			{
				errori = e.ToString();
			}
		}

		/// <summary>
		/// Uploads a document and then starts its job, in two steps that must run in this order
		/// because the job start needs the hubId returned by the upload. Returns that hubId, or ""
		/// with errori set if anything fails.
		/// </summary>
		public string SignDocumentAsync(UploadRequestDTO uploadRequestDTO, ref string errori)
		{
			errori = "";
			#region Creazione Wrapper per chiamate REST
			RestClient wrapper;
			// Only RestClient construction is guarded here, so a bad or null write endpoint, or
			// disposed parameters, produce the configuration message instead of the exception
			// text.
			try
			{
				wrapper = new RestClient(initParameters.EndPointWrite);
				wrapper.Proxy = this.Proxy;

			}
			catch (Exception)
			{
				errori = string.Format("Errore di connessione all'end point di scrittura, controllare la configurazione");

				return "";
			}
			#endregion
			#region Chiamate a WS
			try
			{
				// The same eight default headers are set in each public method. The request-level
				// X-Request-ID added below carries a fresh GUID per request alongside the
				// configured one.
				wrapper.AddDefaultHeader("accept", "*/*");
				wrapper.AddDefaultHeader("Authorization", "Bearer " + this.token);
				wrapper.AddDefaultHeader("User-Agent", initParameters.UserAgent);
				wrapper.AddDefaultHeader("X-App-Name", initParameters.XAppName);
				wrapper.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
				wrapper.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);
				wrapper.AddDefaultHeader("X-Request-ID", initParameters.XRequestID);
				wrapper.AddDefaultHeader("X-User-ID", initParameters.XUserID);

				string urlWS = "";

				RestRequest request = null;
				IRestResponse response = null;

				int countCall = 0;
				bool isRequestOk = false;
				string jsonString = "";

				urlWS = "/v1/rpc/upload/async";
				request = new RestRequest(urlWS, Method.POST);
				request.RequestFormat = DataFormat.Json;
				request.AddHeader("Content-Type", "application/json");
				request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());
				request.AddJsonBody(uploadRequestDTO);

				// When SaveServiceRequests is on, request and response are written beside the
				// assembly, overwriting the previous file of the same name.
				if (initParameters.SaveServiceRequests)
					SerializeRequest(request, wrapper, "UploadRequest.xml");

				countCall = 0;
				isRequestOk = false;
				response = null;

				// Up to 10 attempts; any status other than 202 Accepted leads to a retry, and the
				// tenth failure throws with the status and RestSharp's error message.
				while (isRequestOk == false && countCall < 10)
				{
					countCall = countCall + 1;

					// No pause before the first attempt; later attempts wait a random 100 to 900
					// ms first.
					RitardoRandom(countCall);
					response = wrapper.Execute(request);

					if (response.StatusCode != System.Net.HttpStatusCode.Accepted)
					{
						if (countCall >= 10)
						{
							throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.ErrorMessage));
						}
					}
					else
					{
						isRequestOk = true;
					}
				}

				if (initParameters.SaveServiceRequests)
					SerializeResponse(response, wrapper, "UploadResponse.xml");

				jsonString = response.Content;

				// The upload's JSON body must deserialize to a non-null object with hubId; a null
				// or empty body makes the next use of uploadResponseDTO throw, and the catch turns
				// that into errori.
				UploadResponseDTO uploadResponseDTO = JsonConvert.DeserializeObject<UploadResponseDTO>(jsonString);

				urlWS = "/v1/jobs/start";
				request = new RestRequest(urlWS, Method.POST);
				request.RequestFormat = DataFormat.Json;
				request.AddHeader("Content-Type", "application/json");
				request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());
				// The job start body carries only the hubId from the upload response.
				request.AddJsonBody(new { hubId = uploadResponseDTO.hubId });

				if (initParameters.SaveServiceRequests)
					SerializeRequest(request, wrapper, "JobStartRequest.xml");

				countCall = 0;
				isRequestOk = false;
				response = null;

				while (isRequestOk == false && countCall < 10)
				{
					countCall = countCall + 1;

					RitardoRandom(countCall);
					response = wrapper.Execute(request);

					// Unlike the upload, the job start counts only 200 OK as success.
					if (response.StatusCode != System.Net.HttpStatusCode.OK)
					{
						if (countCall >= 10)
						{
							throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.ErrorMessage));
						}
					}
					else
					{
						isRequestOk = true;
					}
				}

				if (initParameters.SaveServiceRequests)
					SerializeResponse(response, wrapper, "JobStartResponse.xml");

				// The hubId is the handle the caller passes to DocumentStatus and DownloadFile.
				return uploadResponseDTO.hubId;
			}
			catch (Exception e)
			{
				errori = e.ToString();
				return "";
			}
			#endregion
		}

		/// <summary>
		/// Reads a document's status from the read endpoint and returns the status code string, or
		/// "" with errori set on failure.
		/// </summary>
		public string DocumentStatus(string hubId, ref string errori)
		{
			errori = "";
			#region Creazione Wrapper per chiamate REST
			RestClient wrapper;
			try
			{
				wrapper = new RestClient(initParameters.EndPointRead);
				wrapper.Proxy = this.Proxy;
			}
			catch (Exception)
			{
				errori = string.Format("Errore di connessione all'end point di lettura, controllare la configurazione");

				return "";
			}
			#endregion
			#region Chiamate a WS
			try
			{
				wrapper.AddDefaultHeader("accept", "*/*");
				wrapper.AddDefaultHeader("Authorization", "Bearer " + this.token);
				wrapper.AddDefaultHeader("User-Agent", initParameters.UserAgent);
				wrapper.AddDefaultHeader("X-App-Name", initParameters.XAppName);
				wrapper.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
				wrapper.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);
				wrapper.AddDefaultHeader("X-Request-ID", initParameters.XRequestID);
				wrapper.AddDefaultHeader("X-User-ID", initParameters.XUserID);

				string urlWS = "";

				RestRequest request = null;
				IRestResponse response = null;

				int countCall = 0;
				bool isRequestOk = false;
				string jsonString = "";

				dynamic responseJSON;

				// hubId is placed into the path as given, with no encoding.
				urlWS = string.Format("/v1/documents/{0}", hubId);
				request = new RestRequest(urlWS, Method.GET);
				request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());

				if (initParameters.SaveServiceRequests)
					SerializeRequest(request, wrapper, "DocumentStatusRequest.xml");

				countCall = 0;
				isRequestOk = false;
				response = null;

				while (isRequestOk == false && countCall < 10)
				{
					countCall = countCall + 1;

					RitardoRandom(countCall);
					response = wrapper.Execute(request);

					if (response.StatusCode != System.Net.HttpStatusCode.OK)
					{
						if (countCall >= 10)
						{
							throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.ErrorMessage));
						}
					}
					else
					{
						isRequestOk = true;
					}
				}

				if (initParameters.SaveServiceRequests)
					SerializeResponse(response, wrapper, "DocumentStatusResponse.xml");

				jsonString = response.Content;

				responseJSON = JObject.Parse(jsonString);

				// responseJSON is dynamic, so the JToken at documentStatus.code is converted to
				// the string return type at run time; a missing documentStatus makes the indexing
				// throw, which is caught below.
				return responseJSON["documentStatus"]["code"];
			}
			catch (Exception e)
			{
				errori = e.ToString();
				return "";
			}
			#endregion
		}

		/// <summary>
		/// Downloads a document's bytes into binaryFileContent as a byte array. On failure errori
		/// is set and binaryFileContent keeps whatever the caller passed in.
		/// </summary>
		public void DownloadFile(string hubId, bool signedVersion, ref object binaryFileContent, ref string errori)
		{
			errori = "";
			#region Creazione Wrapper per chiamate REST
			RestClient wrapper;
			try
			{
				wrapper = new RestClient(initParameters.EndPointRead);
				wrapper.Proxy = this.Proxy;
			}
			catch (Exception)
			{
				errori = string.Format("Errore di connessione all'end point di lettura, controllare la configurazione");
				return;
			}
			#endregion
			#region Chiamate a WS
			try
			{
				wrapper.AddDefaultHeader("accept", "*/*");
				wrapper.AddDefaultHeader("Authorization", "Bearer " + this.token);
				wrapper.AddDefaultHeader("User-Agent", initParameters.UserAgent);
				wrapper.AddDefaultHeader("X-App-Name", initParameters.XAppName);
				wrapper.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
				wrapper.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);
				wrapper.AddDefaultHeader("X-Request-ID", initParameters.XRequestID);
				wrapper.AddDefaultHeader("X-User-ID", initParameters.XUserID);

				string urlWS = "";

				RestRequest request = null;
				IRestResponse response = null;

				int countCall = 0;
				bool isRequestOk = false;

				urlWS = string.Format("/v1/documents/{0}/download/file", hubId);
				// With signedVersion true the query string "?signed=true" is added; otherwise no
				// signed parameter is sent at all.
				if (signedVersion)
					urlWS = urlWS + "?signed=true";

				request = new RestRequest(urlWS, Method.GET);
				request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());

				if (initParameters.SaveServiceRequests)
					SerializeRequest(request, wrapper, "DownloadFileRequest.xml");

				countCall = 0;
				isRequestOk = false;
				response = null;

				while (isRequestOk == false && countCall < 10)
				{
					countCall = countCall + 1;

					RitardoRandom(countCall);
					response = wrapper.Execute(request);

					if (response.StatusCode != System.Net.HttpStatusCode.OK)
					{
						if (countCall >= 10)
						{
							throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.ErrorMessage));
						}
					}
					else
					{
						isRequestOk = true;
					}
				}

				if (initParameters.SaveServiceRequests)
					SerializeResponse(response, wrapper, "DownloadFileResponse.xml");

				// RawBytes is taken as is, so the content is not checked beyond the 200 OK status.
				binaryFileContent = response.RawBytes;
			}
			catch (Exception e)
			{
				errori = e.ToString();
			}
			#endregion
		}

		/// <summary>
		/// Runs a nonce, token and registry sequence against the auth endpoint and returns the
		/// access token. Unlike the public methods it throws on every failure, and Initialize turns
		/// that into errori. There are no retries on the nonce and token calls: one non-200
		/// response fails the login.
		/// </summary>
		private string Login()
		{
			#region Creazione Wrapper per chiamate REST
			RestClient wrapper;
			try
			{
				wrapper = new RestClient(initParameters.EndPointAuth);
				wrapper.Proxy = this.Proxy;
			}
			catch (Exception)
			{
				string errore = string.Format("Errore di connessione all'end point di autorizzazione, controllare la configurazione");

				throw new Exception(errore);
			}
			#endregion
			#region Rlogin
			try
			{
				wrapper.AddDefaultHeader("accept", "*/*");
				// The auth calls use a fixed User-Agent instead of the configured one.
				wrapper.AddDefaultHeader("User-Agent", "TSEnteprise");
				wrapper.AddDefaultHeader("X-App-Name", this.initParameters.XAppName);
				wrapper.AddDefaultHeader("X-App-Version", this.initParameters.XAppVersion);
				wrapper.AddDefaultHeader("Content-Type", "application/json");
				wrapper.AddDefaultHeader("X-Correlation-ID", this.initParameters.XCorrelationID);
				wrapper.AddDefaultHeader("X-Request-ID", this.initParameters.XRequestID);
				wrapper.AddDefaultHeader("X-User-ID", this.initParameters.XUserID);

				RestRequest nonceRequest = new RestRequest("/v2/nonces", Method.POST);
				nonceRequest.RequestFormat = DataFormat.Json;
				nonceRequest.AddJsonBody(new { username = initParameters.UserName });
				IRestResponse nonceResult = wrapper.Execute(nonceRequest);

				if (nonceResult.StatusCode != System.Net.HttpStatusCode.OK)
				{
					string errore = string.Format("Errore di accesso al servizio: codice '{0}', messaggio: {1}", nonceResult.StatusCode, nonceResult.ErrorMessage);
					throw new Exception(errore);
				}

				string nonceJson = nonceResult.Content;
				// The nonce returned here salts the password hash below: the password sent is
				// SHA256(SHA256(lower(user)+lower(password)) + nonce), each hash as 64 lowercase
				// hex characters, so user "A" with password "B" hashes "ab" first.
				NonceObject nonceObj = JsonConvert.DeserializeObject<NonceObject>(nonceJson);

				// Calculates the Password
				string pwd = getHashSha256(getHashSha256(initParameters.UserName.ToLower() + initParameters.Password.ToLower()) + nonceObj.nonce);

				// Request Token
				RestRequest tokenRequest = new RestRequest("/v2/tokens", Method.POST);
				tokenRequest.RequestFormat = DataFormat.Json;
				// The clear password never goes in the body, only the username and the
				// nonce-salted hash.
				tokenRequest.AddJsonBody(new { username = initParameters.UserName, password = pwd });

				IRestResponse tokenResult = wrapper.Execute(tokenRequest);
				if (tokenResult.StatusCode != HttpStatusCode.OK)
				{
					string errore = string.Format("Errore nella richiesta: '{0}' => {1}", tokenResult.StatusCode, tokenResult.ErrorMessage);
					throw new Exception(errore);
				}

				string tokenJson = tokenResult.Content;
				TokenObject tokenObj = JsonConvert.DeserializeObject<TokenObject>(tokenJson);

				string error = "";
				// The registry lookup runs before the token is returned, so a failed lookup makes
				// the whole login fail even if a token was issued; it also fills albenixId through
				// the ref.
				this.RegV3(this.initParameters.CompanyCF, tokenObj.accessToken, this.initParameters.EndPointRegistry, this.initParameters.XCorrelationID, this.initParameters.XRequestID, ref this.albenixId, error);
				if (error != "")
				{
					string errore = string.Format("Errore nella richiesta: " + error);
					throw new Exception(errore);
				}

				return tokenObj.accessToken;
			}
			catch (Exception)
			{
				// The exception is rethrown unchanged, so Initialize receives the original message
				// and stack.
				throw;
			}
			#endregion
		}

		/// <summary>
		/// Looks up the company by tax id in the registry and stores the first item's base id in
		/// albenixID. It does nothing when an id is already present, which makes repeated logins on
		/// the same instance cheap. Any failure inside, including no matching item, is replaced by
		/// the single message "Error in RegV3 Function".
		/// </summary>
		private void RegV3(string aziendaId, string token, string endPoint, string idCorrelation, string idRequest, ref string albenixID, string error)
		{
			if (albenixID == null || albenixID == "")
			{
				try
				{
					error = "";
					albenixID = "";

					// Adds TLS 1.2 to the process-wide protocols without removing the others.
					ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;

					string url = endPoint;
					var wrapper = new RestClient(url);
					wrapper.Proxy = this.Proxy;
					wrapper.AddDefaultHeader("accept", "*/*");
					wrapper.AddDefaultHeader("Authorization", "Bearer " + token);
					wrapper.AddDefaultHeader("User-Agent", "TSEnteprise");
					wrapper.AddDefaultHeader("X-User-ID", this.initParameters.XUserID);
					wrapper.AddDefaultHeader("X-App-Name", this.initParameters.XAppName);
					wrapper.AddDefaultHeader("X-App-Version", "1.0");
					wrapper.AddDefaultHeader("Content-Type", "application/json");
					wrapper.AddDefaultHeader("X-Correlation-ID", idCorrelation);

					string urlWS = "/v3/items/";
					var request = new RestRequest(urlWS, Method.GET);
					request.RequestFormat = DataFormat.Json;
					// Filters: COMPANY classifier, the given tax id in region IT, BASE package,
					// first page of 20; only the first item of that page is used.
					request.AddQueryParameter("fulltext.classifiers", "COMPANY");
					request.AddQueryParameter("identifier.taxId", aziendaId);
					request.AddQueryParameter("identifier.taxRegion", "IT");
					request.AddQueryParameter("packageType", "BASE");
					request.AddQueryParameter("pagination.itemsPerPage", "20");
					request.AddQueryParameter("pagination.pageNumber", "0");

					if (initParameters.SaveServiceRequests)
						SerializeRequest(request, wrapper, "request_getAlbenixID.xml");

					int countCall = 0;
					bool isRequestOk = false;
					IRestResponse tokenResult = null;
					while (isRequestOk == false && countCall < 10)
					{
						countCall = countCall + 1;
						RitardoRandom(countCall);

						// The X-Request-ID header is added on the client inside the loop, so each
						// retry adds the call again.
						wrapper.AddDefaultHeader("X-Request-ID", idRequest);
						tokenResult = wrapper.Execute(request);

						// The response is saved on every attempt, so the file keeps only the last
						// one.
						if (initParameters.SaveServiceRequests)
							SerializeResponse(tokenResult, wrapper, "response_getAlbenixID.xml");

						if (tokenResult.StatusCode != System.Net.HttpStatusCode.OK)
						{
							if (countCall >= 10)
							{
								// After ten failed attempts the response body becomes the
								// exception message, though the catch below replaces it with the
								// generic one.
								string errore = tokenResult.Content;
								throw new Exception(errore);
							}
						}
						else
						{
							isRequestOk = true;
						}
					}

					string json = tokenResult.Content;
					var obj = JsonConvert.DeserializeObject(json) as JObject;
					// SelectToken returns null when the path is missing, e.g. an empty items
					// array, and ToString on null throws, reaching the generic catch.
					albenixID = obj.SelectToken("items[0].item.base.id").ToString();
					if (albenixID == "") { throw new Exception(); }
				}
				catch 
				{
					throw new Exception("Error in RegV3 Function");
				}
			}
		}

		/// <summary>
		/// Encoding.ASCII turns every non-ASCII character into '?', so accented input hashes the
		/// same as its '?' form.
		/// </summary>
		private static string getHashSha256(string text)
		{
			byte[] bytes = Encoding.ASCII.GetBytes(text);
			return CalculateSHA256(bytes);
		}

		/// <summary>
		/// Builds the lowercase hex form of the 32-byte digest, two characters per byte, giving 64
		/// characters; e.g. byte 10 becomes "0a".
		/// </summary>
		private static string CalculateSHA256(byte[] bytes)
		{
			SHA256Managed sha256 = new SHA256Managed();
			byte[] hash = sha256.ComputeHash(bytes);
			string result = string.Empty;
			foreach (var x in hash)
			{
				result += String.Format("{0:x2}", x);
			}
			return result;
		}

		/// <summary>
		/// Random back-off between retries: attempt 1 runs at once, while attempts 2 to 10 sleep on
		/// the calling thread.
		/// </summary>
		private static void RitardoRandom(int numTentativo)
		{
			if (numTentativo > 1)
			{
				var rand = new Random();
				// Random.Next(1, 10) excludes 10, so the pause is 100, 200, ... up to 900 ms.
				Thread.Sleep(rand.Next(1, 10) * 100);
			}
		}

		/// <summary>
		/// Writes the resource, parameters, method and full built URI as JSON to a file next to the
		/// assembly, named .xml despite holding JSON text.
		/// </summary>
		private void SerializeRequest(RestRequest request, RestClient client, string fileName)
		{
			string filePath = this.GetType().Assembly.Location;
			filePath = Path.GetDirectoryName(filePath);
			filePath = filePath + "\\" + fileName;

			var parameters = request.Parameters.Select(parameter => new
			{
				name = parameter.Name,
				value = parameter.Value,
				type = parameter.Type.ToString()
			});

			var serializedParameters = JsonConvert.SerializeObject(
				new
				{
					resource = request.Resource,
					// Parameters are custom anonymous objects in order to have the parameter type as a nice string
					// otherwise it will just show the enum value
					parameters,

					// ToString() here to have the method as a nice string otherwise it will just show the enum value
					method = request.Method.ToString(),

					// This will generate the actual Uri used in the request
					uri = client.BuildUri(request),
				});

			var json = string.Format("Request: {0}", serializedParameters);

			// The token itself is never written; the first line only shows "***" when a token
			// exists, or nothing when it is empty.
			File.WriteAllText(filePath, "token=" + (string.IsNullOrEmpty(token) ? "" : "***") + Environment.NewLine + json);
		}

		/// <summary>
		/// Writes only the raw response body, without status or headers, overwriting any earlier
		/// file of the same name.
		/// </summary>
		private void SerializeResponse(IRestResponse response, RestClient client, string fileName)
		{
			string filePath = this.GetType().Assembly.Location;
			filePath = Path.GetDirectoryName(filePath);
			filePath = filePath + "\\" + fileName;

			string json = response.Content;

			File.WriteAllText(filePath, json);
		}

		/// <summary>
		/// The input must be a byte array: any other type makes the cast throw, and null makes
		/// ToBase64String throw.
		/// </summary>
		public void EncodeBinaryFileToBase64(ref object inBinaryFileContent, ref string outBase64String)
		{
			outBase64String = System.Convert.ToBase64String((byte[])inBinaryFileContent);
		}

		/// <summary>
		/// Returns a byte[] boxed as object so COM callers can hold it; malformed Base64 throws
		/// FormatException to the caller.
		/// </summary>
		public void DecodeBase64ToBinaryFile(string inBase64String, ref object outBinaryFileContent)
		{
			outBinaryFileContent = System.Convert.FromBase64String(inBase64String);
		}

		/// <summary>
		/// Searches the signers of a company with paging and returns an array of
		/// SignersSearchResultItem boxed as object. Errors are reported through errori with an
		/// empty or partial array, never by throwing.
		/// </summary>
		public object SignersSearch(string companyCF, string fullTextSearchString, int page, int itemsPerPage, ref int totalPages, ref string errori)
		{
			var signersSearchResultItems = new List<SignersSearchResultItem>();
			errori = "";

			#region Creazione Wrapper per chiamate REST
			RestClient wrapper;
			try
			{
				wrapper = new RestClient(initParameters.EndPointSignersRead);
				wrapper.Proxy = this.Proxy;
			}
			catch (Exception)
			{
				errori = string.Format("Errore di connessione all'end point di lettura dei firmatari, controllare la configurazione");

				// Returning an empty array instead of null lets callers iterate the result even on
				// failure.
				return signersSearchResultItems.ToArray();
			}
			#endregion
			#region Chiamate a WS
			try
			{
				wrapper.AddDefaultHeader("accept", "*/*");
				wrapper.AddDefaultHeader("Authorization", "Bearer " + this.token);
				wrapper.AddDefaultHeader("User-Agent", initParameters.UserAgent);
				wrapper.AddDefaultHeader("X-App-Name", initParameters.XAppName);
				wrapper.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
				wrapper.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);
				wrapper.AddDefaultHeader("X-Request-ID", initParameters.XRequestID);
				wrapper.AddDefaultHeader("X-User-ID", initParameters.XUserID);

				string urlWS = "";

				RestRequest request = null;
				IRestResponse response = null;

				int countCall = 0;
				bool isRequestOk = false;
				string jsonString = "";

				urlWS = string.Format("/v1/rest/signers/search");
				request = new RestRequest(urlWS, Method.POST);
				request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());

				request.AddQueryParameter("itemId", companyCF);
				request.AddQueryParameter("page", page.ToString());
				request.AddQueryParameter("size", itemsPerPage.ToString());
				request.AddQueryParameter("fullText", fullTextSearchString);

				if (initParameters.SaveServiceRequests)
					SerializeRequest(request, wrapper, "SignersSearchRequest.xml");

				countCall = 0;
				isRequestOk = false;
				response = null;

				while (isRequestOk == false && countCall < 10)
				{
					countCall = countCall + 1;

					RitardoRandom(countCall);
					response = wrapper.Execute(request);

					// A 404 means no signers: the empty array is returned at once, without saving
					// the response and without setting totalPages.
					if (response.StatusCode == System.Net.HttpStatusCode.NotFound)
					{
						return signersSearchResultItems.ToArray();
					}

					if (response.StatusCode != System.Net.HttpStatusCode.OK)
					{
						if (countCall >= 10)
						{
							throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.ErrorMessage));
						}
					}
					else
					{
						isRequestOk = true;
					}
				}

				if (initParameters.SaveServiceRequests)
					SerializeResponse(response, wrapper, "SignersSearchResponse.xml");

				jsonString = response.Content;

				JObject responseJSON = JObject.Parse(jsonString);

				// totalPages is written only on a successful parse; it must be present and numeric
				// or the cast throws and the catch sets errori.
				totalPages = (int)responseJSON["totalPages"];

				// Produces one item per certificate, not per signer: a signer with two
				// certificates yields two rows that differ only in SignatureType, and a signer
				// with none yields no row.
				var results = from si in responseJSON["signers"]
							  from s in si["certificates"]
							  select new SignersSearchResultItem
							  {
								  Nome = si["firstName"].ToString(),
								  Cognome = si["lastName"].ToString(),
								  CodiceFiscale = si["fiscalCode"].ToString(),
								  Sesso = si["sex"].ToString(),
								  Cellulare = si["cellNumber"].ToString(),
								  EMail = si["email"].ToString(),
								  RagioneSocialeAzienda = si["ownerDescription"].ToString(),
								  SignatureType = s["type"].ToString()
							  };

				foreach (var result in results)
				{
					signersSearchResultItems.Add(result);
				}

				return signersSearchResultItems.ToArray();
			}
			catch (Exception e)
			{
				errori = e.ToString();
				return signersSearchResultItems.ToArray();
			}
			#endregion
		}

		/// <summary>
		/// Makes sure the signer with this fiscal code has a FES certificate: a missing signer is
		/// created with one, and a signer without one gets it added. Result 2 (already present) and
		/// 99 (error, with errori set by the search) do nothing more.
		/// </summary>
		public void SignersAddFES(SignersAddFESDTO signerData, ref string errori)
		{
			int signerId = 0;
			switch (this.RicercaFESPerCF(signerData.itemId, signerData.fiscalCode, ref signerId, ref errori))
			{
				case 0: this.AddSignerAndFESCertificate(signerData, ref errori); break;
				case 1: this.AddFESCertificateToSigner(signerId, ref errori); break;
			}
		}

		/// <summary>
		/// Looks a signer up by fiscal code. It returns 0 when the service answers 404, 1 with
		/// signerId set when the signer has no FES certificate, 2 when it has one, and 99 with
		/// errori set on any error.
		/// </summary>
		private int RicercaFESPerCF(string itemId, string fiscalCode, ref int signerId, ref string errori)
		{
			errori = "";
			#region Creazione Wrapper per chiamate REST
			RestClient wrapper;

			try
			{
				wrapper = new RestClient(initParameters.EndPointSignersRead);
				wrapper.Proxy = this.Proxy;
			}
			catch (Exception)
			{
				errori = string.Format("Errore di connessione all'end point di lettura dei firmatari, controllare la configurazione");
				return 99;
			}
			#endregion
			#region Chiamate a WS
			try
			{
				wrapper.AddDefaultHeader("accept", "*/*");
				wrapper.AddDefaultHeader("Authorization", "Bearer " + this.token);
				wrapper.AddDefaultHeader("User-Agent", initParameters.UserAgent);
				wrapper.AddDefaultHeader("X-App-Name", initParameters.XAppName);
				wrapper.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
				wrapper.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);
				wrapper.AddDefaultHeader("X-Request-ID", initParameters.XRequestID);
				wrapper.AddDefaultHeader("X-User-ID", initParameters.XUserID);

				string urlWS = "";

				RestRequest request = null;
				IRestResponse response = null;

				int countCall = 0;
				bool isRequestOk = false;
				string jsonString = "";

				bool signerNotExist = false;

				urlWS = "/v1/rest/signers/searchByFiscalCode";
				request = new RestRequest(urlWS, Method.GET);
				request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());
				request.AddQueryParameter("itemId", itemId);
				request.AddQueryParameter("fiscalCode", fiscalCode);

				if (initParameters.SaveServiceRequests)
					SerializeRequest(request, wrapper, "SignersSearchByFiscalCodeRequest.xml");

				countCall = 0;
				isRequestOk = false;
				response = null;

				while (isRequestOk == false && countCall < 10)
				{
					countCall = countCall + 1;

					RitardoRandom(countCall);
					response = wrapper.Execute(request);

					// A 404 ends the loop at once with no retry and is read as "signer does not
					// exist", not as an error.
					if (response.StatusCode == System.Net.HttpStatusCode.NotFound)
					{
						signerNotExist = true;
						break;
					}
					else
					{
						if (response.StatusCode != System.Net.HttpStatusCode.OK)
						{
							if (countCall >= 10)
							{
								throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.ErrorMessage));
							}
						}
						else
						{
							isRequestOk = true;
						}
					}
				}

				if (initParameters.SaveServiceRequests)
					SerializeResponse(response, wrapper, "SignersSearchByFiscalCodeResponse.xml");

				// This check comes after the response is saved, so a 404 response is also written
				// to file.
				if (signerNotExist)
					return 0;

				jsonString = response.Content;

				JObject responseJSON = JObject.Parse(jsonString);

				// The signer counts as having FES if any entry of its certificates array has type
				// exactly "FES", case-sensitive; a missing certificates array throws and yields
				// 99.
				bool FESExists = responseJSON["certificates"].Count(s => s["type"].ToString() == "FES") > 0;

				if (!FESExists)
				{
					// The id must parse as an int, since the caller sends it back as a number in
					// the JSON body.
					signerId = int.Parse(responseJSON["id"].ToString());
					return 1;
				}

				return 2;
			}
			catch (Exception e)
			{
				errori = e.ToString();
				return 99;
			}
			#endregion
		}

		/// <summary>
		/// Creates the signer and then adds a FES certificate to it, in that order, because the
		/// second call needs the signerId returned by the first. A failure in either step stops
		/// here with errori set.
		/// </summary>
		private void AddSignerAndFESCertificate(SignersAddFESDTO signerData, ref string errori)
		{
			errori = "";
			#region Creazione Wrapper per chiamate REST
			RestClient wrapper;

			try
			{
				wrapper = new RestClient(initParameters.EndPointSignersWrite);
				wrapper.Proxy = this.Proxy;
			}
			catch (Exception e)
			{
				errori = e.ToString();
				return;
			}
			#endregion
			#region Chiamate a WS
			try
			{
				wrapper.AddDefaultHeader("accept", "*/*");
				wrapper.AddDefaultHeader("Authorization", "Bearer " + this.token);
				wrapper.AddDefaultHeader("User-Agent", initParameters.UserAgent);
				wrapper.AddDefaultHeader("X-App-Name", initParameters.XAppName);
				wrapper.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
				wrapper.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);
				wrapper.AddDefaultHeader("X-Request-ID", initParameters.XRequestID);
				wrapper.AddDefaultHeader("X-User-ID", initParameters.XUserID);

				string urlWS = "/v2/rest/signer";
				RestRequest request = new RestRequest(urlWS, Method.POST);
				request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());
				request.AddJsonBody(signerData);

				if (initParameters.SaveServiceRequests)
					SerializeRequest(request, wrapper, "SignersCreateSignerRequest.xml");

				int countCall = 0;
				bool isRequestOk = false;
				IRestResponse response = null;

				while (isRequestOk == false && countCall < 10)
				{
					countCall = countCall + 1;

					RitardoRandom(countCall);
					response = wrapper.Execute(request);

					// Signer creation counts only 201 Created as success.
					if (response.StatusCode != System.Net.HttpStatusCode.Created)
					{
						if (countCall >= 10)
						{
							throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.ErrorMessage));
						}
					}
					else
					{
						isRequestOk = true;
					}
				}

				if (initParameters.SaveServiceRequests)
					SerializeResponse(response, wrapper, "SignersCreateSignerResponse.xml");

				string jsonString = response.Content;

				JObject responseJSON = JObject.Parse(jsonString);

				urlWS = "/v1/rest/extra-signature/create/fes";
				request = new RestRequest(urlWS, Method.POST);
				request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());
				// The new signer's id is sent as a string here, while AddFESCertificateToSigner
				// sends an int.
				request.AddJsonBody(new { signerId = responseJSON["signerId"].ToString() });

				if (initParameters.SaveServiceRequests)
					SerializeRequest(request, wrapper, "SignersAdFESRequest.xml");

				countCall = 0;
				isRequestOk = false;
				response = null;

				while (isRequestOk == false && countCall < 10)
				{
					countCall = countCall + 1;

					RitardoRandom(countCall);
					response = wrapper.Execute(request);

					// This v1 FES call counts 200 OK as success, unlike the v2 call in
					// AddFESCertificateToSigner, which expects 201.
					if (response.StatusCode != System.Net.HttpStatusCode.OK)
					{
						if (countCall >= 10)
						{
							throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.ErrorMessage));
						}
					}
					else
					{
						isRequestOk = true;
					}
				}

				if (initParameters.SaveServiceRequests)
					SerializeResponse(response, wrapper, "SignersAdFESResponse.xml");
			}
			catch (Exception e)
			{
				errori = e.ToString();
			}
			#endregion
		}

		/// <summary>
		/// Adds a FES certificate to an existing signer found by RicercaFESPerCF; errors are
		/// reported only through errori.
		/// </summary>
		private void AddFESCertificateToSigner(int signerId, ref string errori)
		{
			errori = "";
			#region Creazione Wrapper per chiamate REST
			RestClient wrapper;

			try
			{
				wrapper = new RestClient(initParameters.EndPointSignersWrite);
				wrapper.Proxy = this.Proxy;
			}
			catch (Exception e)
			{
				errori = e.ToString();
				return;
			}
			#endregion
			#region Chiamate a WS
			try
			{
				wrapper.AddDefaultHeader("accept", "*/*");
				wrapper.AddDefaultHeader("Authorization", "Bearer " + this.token);
				wrapper.AddDefaultHeader("User-Agent", initParameters.UserAgent);
				wrapper.AddDefaultHeader("X-App-Name", initParameters.XAppName);
				wrapper.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
				wrapper.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);
				wrapper.AddDefaultHeader("X-Request-ID", initParameters.XRequestID);
				wrapper.AddDefaultHeader("X-User-ID", initParameters.XUserID);

				// Uses the v2 path and expects 201 Created, while the create-signer flow above
				// uses the v1 path with 200 OK.
				string urlWS = "/v2/rest/extra-signature/create/fes";
				RestRequest request = new RestRequest(urlWS, Method.POST);
				request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());
				request.AddJsonBody(new { signerId = signerId });

				if (initParameters.SaveServiceRequests)
					SerializeRequest(request, wrapper, "SignersAdFESRequest.xml");

				int countCall = 0;
				bool isRequestOk = false;
				IRestResponse response = null;

				while (isRequestOk == false && countCall < 10)
				{
					countCall = countCall + 1;

					RitardoRandom(countCall);
					response = wrapper.Execute(request);

					if (response.StatusCode != System.Net.HttpStatusCode.Created)
					{
						if (countCall >= 10)
						{
							throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.ErrorMessage));
						}
					}
					else
					{
						isRequestOk = true;
					}
				}

				if (initParameters.SaveServiceRequests)
					SerializeResponse(response, wrapper, "SignersAdFESResponse.xml");
			}
			catch (Exception e)
			{
				errori = e.ToString();
			}
			#endregion
		}

		/// <summary>
		/// Only the init parameters are released. After Dispose, any service call fails at
		/// RestClient construction and returns its configuration error message.
		/// </summary>
		protected virtual void Dispose(bool disposing)
		{
			if (!disposed)
			{
				if (disposing)
				{
					initParameters = null;
				}

				disposed = true;
			}
		}

		public void Dispose()
		{
			// Non modificare questo codice. Inserire il codice di pulizia in 'Dispose(bool disposing)'
			Dispose(disposing: true);
			// No finalizer is shown in this class; SuppressFinalize skips finalization for the
			// instance if one exists.
			GC.SuppressFinalize(this);
		}

		/// <summary>
		/// Used only to decode the proxy password; invalid Base64 throws and is caught by the Proxy
		/// getter.
		/// </summary>
		private string DecodeBase64ToString(string value)
		{
			byte[] data = Convert.FromBase64String(value);
			return Encoding.UTF8.GetString(data, 0, data.Length);
		} 
	}
}
