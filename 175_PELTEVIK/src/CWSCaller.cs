/*
 * Exposes a JSON web API to COM clients through one class. The client constructs it, calls
 * Initialize with company, environment, base URL and credentials, then calls the insert, search
 * and voidability methods, and finally Terminate to dispose the shared HttpClient. Every HTTP
 * method sends a POST to /api/v1/{environment}/LO/..., with the environment in an
 * Authorization-Scope header and Basic credentials, and blocks on the task until the response
 * arrives. Depending on the method, failures come back through the ErrorCode/ErrorMessage pair,
 * through ref parameters, or as a rethrown exception. ExecuteSynch instead runs an external
 * synchronizer executable found relative to the assembly folder.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Net.Http;
using Newtonsoft.Json;
using System.Net.Http.Headers;
using PELTEVIK.Models.ImportCO;
using PELTEVIK.Models.ImportCH;
using System.Runtime.InteropServices;
using System.Reflection;
using System.IO;
using Newtonsoft.Json.Linq;
using System.Diagnostics;

namespace PELTEVIK
{
	/// <summary>
	/// ClassInterfaceType.None means COM clients get no generated class interface and reach the
	/// object through the interfaces it implements, such as ICWSCaller.
	/// </summary>
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.None)]
	public class CWSCaller : ICWSCaller
	{
		/// <summary>
		/// Becomes the HttpClient BaseAddress, and each relative request URI built below is
		/// resolved against it.
		/// </summary>
		private string _baseUrl;
		/// <summary>
		/// Created in Initialize and shared by every call until Terminate disposes it; it is null
		/// until Initialize runs.
		/// </summary>
		private HttpClient _httpClient;
		/// <summary>
		/// Joined with _password as "user:password" and Base64-encoded into the Basic Authorization
		/// header of each request.
		/// </summary>
		private string _userName;
		private string _password;

		/// <summary>
		/// Empty after ResetErrorInfo; otherwise the Message of the last exception caught by a
		/// method that writes the fields.
		/// </summary>
		private string _errorMessage;
		/// <summary>
		/// Holds an ErrorCodes value cast to int, where 0 is NoErrors.
		/// </summary>
		private int _errorCode;

		#region wms info

		/// <summary>
		/// Sent as the company query parameter in every request URI except the one built by
		/// WHOperTypeSearch.
		/// </summary>
		private int _companyCode;
		/// <summary>
		/// Used twice per request: as the path segment after /api/v1/ and as the
		/// Authorization-Scope header value.
		/// </summary>
		private string _wmsEnvironment;
		/// <summary>
		/// Sent as the user query parameter; Initialize sets it to the fixed value "admin".
		/// </summary>
		private string _wmsApplicationUser;
		/// <summary>
		/// Folder that must contain WMSSynch.exe. The constructor sets a default relative to the
		/// assembly folder, and the setter lets a COM client change it before ExecuteSynch.
		/// </summary>
		private string _synchronizerPath;

		public string SynchronizerPath
		{
			get { return _synchronizerPath; }
			set { _synchronizerPath = value; }
		}


		#endregion

		/// <summary>
		/// Reflects only methods that write the fields; methods that report through ref parameters
		/// or exceptions leave it at its reset or previous value.
		/// </summary>
		public string ErrorMessage
		{
			get
			{
				return this._errorMessage;
			}
		}

		public int ErrorCode
		{
			get
			{
				return this._errorCode;
			}
		}

		/// <summary>
		/// Sets no HTTP client, so Initialize must run before any API call. ExecuteSynch needs only
		/// the path set here.
		/// </summary>
		public CWSCaller()
		{
			Logger.Log.Info("PELTEVIK created");

			//inizializzo errori
			this._errorCode = 0;
			this._errorMessage = "";

			//inizializzo attributi
			_synchronizerPath = Path.Combine(AssemblyDirectory, @"..\..\FRAMEWORK\NET");

			// ServicePointManager is static, so this enables TLS 1.0, 1.1 and 1.2 for every HTTP
			// connection in the process, not just this instance. It runs before Initialize creates
			// any HttpClient.
			System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls | System.Net.SecurityProtocolType.Tls11 | System.Net.SecurityProtocolType.Tls12;

		}

		/// <summary>
		/// Failures do not throw: they set HttpClientInitializationFailed and the exception
		/// message, which the caller must check. Calling it again overwrites the settings and
		/// creates a new client.
		/// </summary>
		public void Initialize(int companyCode, string wmsEnvironment, string baseUrl, string userName, string password)
		{
			Logger.Log.Info("PELTEVIK Initialize ...");

			ResetErrorInfo();

			Logger.Log.Debug(string.Format("companyCode: {0}", companyCode));
			this._companyCode = companyCode;

			Logger.Log.Debug("wmsEnvironment: " + wmsEnvironment);
			this._wmsEnvironment = wmsEnvironment;

			Logger.Log.Debug("baseUrl: " + baseUrl);
			this._baseUrl = baseUrl;

			Logger.Log.Debug("userName: " + userName);
			this._userName = userName;

			Logger.Log.Debug("password: ***");
			this._password = password;


			// questo sara' un valore convenzionale e dovra' essere informato nella configurazione TSE ???
			this._wmsApplicationUser = "admin";

			// A null or malformed baseUrl makes the Uri constructor throw after the client exists,
			// leaving a client with no BaseAddress, so later sends fail inside their own try
			// blocks. The 30-second timeout applies to each SendAsync; exceeding it faults the
			// task and the caller's catch records it.
			try
			{
				// istanza HttpClient
				this._httpClient = new HttpClient();
				// set base URL
				this._httpClient.BaseAddress = new Uri(this._baseUrl);
				// set timeout
				this._httpClient.Timeout = new TimeSpan(0, 0, 30);
			}
			catch (Exception ex)
			{
				// in caso di errore aggiorno l'errore
				_errorCode = (int)ErrorCodes.HttpClientInitializationFailed;
				_errorMessage = ex.Message;
			}
		}

		/// <summary>
		/// Precondition: Initialize has run; otherwise _httpClient is null and Dispose throws. No
		/// request can be sent afterwards until Initialize creates a new client.
		/// </summary>
		public void Terminate()
		{
			Logger.Log.Info("PELTEVIK Terminate ...");
			this._httpClient.Dispose();
		}

		/// <summary>
		/// Posts a process header built with ToImportListDTO(0); InsertProcessConfirm uses the same
		/// endpoint and differs only by passing 1. The request is built before the try, so
		/// exceptions from ToImportListDTO or serialization reach the caller instead of setting
		/// ErrorCode.
		/// </summary>
		public void InsertProcessIni(Models.ComInteropDTO.IProcessHeader processHeader)
		{
			// log
			Logger.Log.Info("InsertProcessIni started ...");

			// reset error code
			ResetErrorInfo();

			// log
			Logger.Log.Debug("processHeader: " + JsonConvert.SerializeObject(processHeader));

			string requestUri = string.Format("{0}/LO/ProcessCH/Import?user={1}&company={2}", this._wmsEnvironment, this._wmsApplicationUser, this._companyCode);
			requestUri = $"/api/v1/{requestUri}";
            HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			// Base64Encode turns user "u" and password "p" into "Basic dTpw".
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));

			// query
			var processCHImportListDTO = processHeader.ToImportListDTO(0); // insert process header
			var content = new StringContent(JsonConvert.SerializeObject(processCHImportListDTO), Encoding.UTF8, "application/json");
			httpRequestMessage.Content = content;

			// .Result blocks the calling thread until the response arrives. A send failure
			// surfaces as an AggregateException, whose outer message is what ErrorMessage
			// receives.
			try
			{
				// log
				Logger.Log.Debug("request Uri: " + httpRequestMessage.RequestUri.OriginalString);

				// inserimento CH per confermare il pick
				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;
				// raise exception if the call failed
				httpResponse.EnsureSuccessStatusCode();

				// deserialize response
				var importResultListDTO = JsonConvert.DeserializeObject<ImportResultListDTO>(httpResponse.Content.ReadAsStringAsync().Result);

				// error list
				var errors = importResultListDTO.ResultList.Where(x => x.OperationResult == ImportOperationResult.Error);
				// Items the server marks as Error are only logged: a 2xx response with rejected
				// items still leaves ErrorCode at NoErrors. A null ResultList makes Where throw,
				// which the catch records.
				foreach (var error in errors)
				{
					// log
					Logger.Log.Error("ProcessCH import failed " + error.ObjectKey.ToString() + ": '" + error.Message + "'");
				}
			}
			catch (Exception ex)
			{
				// set error info
				_errorCode = (int)ErrorCodes.ProcessCH_ImportFailed;
				// Reached on network errors, timeouts, non-2xx status from
				// EnsureSuccessStatusCode, or a body that is not valid JSON for the result type.
				_errorMessage = ex.Message;

				// log
				Logger.Log.Error("InsertProcessIni failed: " + ex.Message + ex.StackTrace);
			}
		}

		/// <summary>
		/// Reports failure only through the ref parameters, which are written only in the catch; on
		/// success they keep whatever the caller passed in. ResetErrorInfo still runs, so ErrorCode
		/// reads 0 after this call whatever the outcome.
		/// </summary>
		public void InsertProductionOperation(PELTEVIK.Models.ComInteropDTO.IProductionOperation productionOperation, ref int errorCode, ref string erroreMessage)
		{
			// log
			Logger.Log.Info("InsertProductionOperation started ...");

			// reset error code
			ResetErrorInfo();

			// log
			Logger.Log.Debug("productionOperation: " + JsonConvert.SerializeObject(productionOperation));

			// Same URI scheme as InsertProcessIni, aimed at WhOperationCH/phaseprogress.
			string requestUri = string.Format("{0}/LO/WhOperationCH/phaseprogress?user={1}&company={2}", this._wmsEnvironment, this._wmsApplicationUser, this._companyCode);
			requestUri = $"/api/v1/{requestUri}";
			HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));

			// query
			var operationCHImportListDTO = productionOperation.ToImportListDTO(); // insert process header
			var content = new StringContent(JsonConvert.SerializeObject(operationCHImportListDTO), Encoding.UTF8, "application/json");
			httpRequestMessage.Content = content;

			try
			{
				// log
				Logger.Log.Debug("request Uri: " + httpRequestMessage.RequestUri.OriginalString);

				// inserimento CH per confermare il pick
				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;
				// raise exception if the call failed
				httpResponse.EnsureSuccessStatusCode();


				// deserialize response
				var importResultListDTO = JsonConvert.DeserializeObject<ImportResultListDTO>(httpResponse.Content.ReadAsStringAsync().Result);

				// error list
				var errors = importResultListDTO.ResultList.Where(x => x.OperationResult == ImportOperationResult.Error);
				// Uses the same "ProcessCH import failed" prefix as the process-header methods.
				foreach (var error in errors)
				{
					// log
					Logger.Log.Error("ProcessCH import failed " + error.ObjectKey.ToString() + ": '" + error.Message + "'");
				}
			}
			catch (Exception ex)
			{
				// set error info
				errorCode = (int)ErrorCodes.ProcessCH_ImportFailed;
				// Reuses ProcessCH_ImportFailed (200) as the failure code.
				erroreMessage = ex.Message;

				// log
				Logger.Log.Error("ProductionOperation failed: " + ex.Message + ex.StackTrace);
			}
		}

		/// <summary>
		/// Returns the response body as a string, or string.Empty on any failure, together with the
		/// ref error values. Callers can treat an empty string as the failure signal.
		/// </summary>
		public string InsertStockAvailability(PELTEVIK.Models.ComInteropDTO.IStockAvailability StockAvailability, ref int errorCode, ref string erroreMessage)
		{
			// log
			Logger.Log.Info("InsertStockAvailability started ...");

			// reset error code
			ResetErrorInfo();

			// log
			Logger.Log.Debug("StockAvailabilityOperation: " + JsonConvert.SerializeObject(StockAvailability));

			// Same URI scheme, aimed at WhOperationCH/getstockavailability.
			string requestUri = string.Format("{0}/LO/WhOperationCH/getstockavailability?user={1}&company={2}", this._wmsEnvironment, this._wmsApplicationUser, this._companyCode);
			requestUri = $"/api/v1/{requestUri}";
			HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));

			// query
			var operationCHImportListDTO = StockAvailability.ToImportListDTO(); // insert process header
			var content = new StringContent(JsonConvert.SerializeObject(operationCHImportListDTO), Encoding.UTF8, "application/json");
			httpRequestMessage.Content = content;

			try
			{
				// log
				Logger.Log.Debug("request Uri: " + httpRequestMessage.RequestUri.OriginalString);
				// inserimento disponibilita
				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;
				// raise exception if the call failed
				httpResponse.EnsureSuccessStatusCode();

				// ok
				string serviceResponse = "";

				// get response body
				serviceResponse = httpResponse.Content.ReadAsStringAsync().Result;

				// json deserialize
				JObject dataObjJson = JObject.Parse(serviceResponse);
				// Reached only if the body parsed as a JSON object on the line above; an array or
				// non-JSON body throws there, and the method returns string.Empty even though HTTP
				// succeeded.
				return serviceResponse;
			}
			catch (Exception ex)
			{
				// set error info
				errorCode = (int)ErrorCodes.ProcessCH_ImportFailed;
				erroreMessage = ex.Message;

				// log
				Logger.Log.Error("StockAvailability failed: " + ex.Message + ex.StackTrace);
				// The member error fields stay reset; only the ref parameters carry the failure.
				return string.Empty;
			}
		}


		/// <summary>
		/// Posts process detail rows to ProcessDetailCH/Import and reports failure through the
		/// member fields with ProcessCH_ImportFailed. As in the other insert methods, building the
		/// request happens outside the try.
		/// </summary>
		public void InsertProcessBody(Models.ComInteropDTO.IProcessBody processBody)
		{
			// log
			Logger.Log.Info("InsertProcessBody started ...");

			// reset error code
			ResetErrorInfo();

			// log
			Logger.Log.Debug("processBody: " + JsonConvert.SerializeObject(processBody));

			string requestUri = string.Format("{0}/LO/ProcessDetailCH/Import?user={1}&company={2}", this._wmsEnvironment, this._wmsApplicationUser, this._companyCode);
			requestUri = $"/api/v1/{requestUri}";
            HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));

			// query
			var processDetailCHImportListDTO = processBody.ToImportListDTO();
			var content = new StringContent(JsonConvert.SerializeObject(processDetailCHImportListDTO), Encoding.UTF8, "application/json");
			httpRequestMessage.Content = content;

			try
			{
				// log
				Logger.Log.Debug("request Uri: " + httpRequestMessage.RequestUri.OriginalString);

				// inserimento CH per confermare il pick
				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;
                // raise exception if the call failed
                httpResponse.EnsureSuccessStatusCode();
				
				// deserialize response
				var importResultListDTO = JsonConvert.DeserializeObject<ImportResultListDTO>(httpResponse.Content.ReadAsStringAsync().Result);

				// error list
				var errors = importResultListDTO.ResultList.Where(x => x.OperationResult == ImportOperationResult.Error);
				// Per-item rejections are logged only and do not set ErrorCode.
				foreach (var error in errors)
				{
					// log
					Logger.Log.Error("ProcessDetailCH import failed " + error.ObjectKey.ToString() + ": '" + error.Message + "'");
				}
			}
			catch (Exception ex)
			{
				// set error info
				_errorCode = (int)ErrorCodes.ProcessCH_ImportFailed;
				_errorMessage = ex.Message;

				// log
				Logger.Log.Error("InsertProcessBody failed: " + ex.Message + ex.StackTrace);
			}
		}

		/// <summary>
		/// Called first by the insert methods and ExecuteSynch, so the fields describe only that
		/// call. The search methods, SendTagDetailSN, ProcessVoidable and CheckProcessVoidable do
		/// not call it, so after their success the fields still show any earlier error.
		/// </summary>
		private void ResetErrorInfo()
		{
			_errorCode = (int)ErrorCodes.NoErrors;
			_errorMessage = "";
		}

		/// <summary>
		/// Encodes UTF-8 bytes, so a non-ASCII character in the credentials contributes more than
		/// one byte before Base64. Example: "u:p" encodes to "dTpw".
		/// </summary>
		private string Base64Encode(string plainText)
		{
			var plainTextBytes = Encoding.UTF8.GetBytes(plainText);
			return Convert.ToBase64String(plainTextBytes);
		}

		private static string AssemblyDirectory
		{
			get
			{
				string codeBase = Assembly.GetExecutingAssembly().CodeBase;
				UriBuilder uri = new UriBuilder(codeBase);
				// UriBuilder.Path is still escaped; unescaping turns %20 back into a space so Path
				// functions see the real folder name.
				string path = Uri.UnescapeDataString(uri.Path);
				return Path.GetDirectoryName(path);
			}
		}


		#region Enumerators
		/// <summary>
		/// Values reach COM callers as plain ints through ErrorCode, so changing a number changes
		/// what callers compare against. Several methods share a code: 200 covers all insert
		/// methods, and 400 also covers the location and voidability calls.
		/// </summary>
		private enum ErrorCodes
		{
			NoErrors = 0,
			HttpClientInitializationFailed = 100,
			ProcessCH_ImportFailed = 200,
			SynchronizationFailed = 300,
			ProcessTypeCHFailed = 400,
			WHOperationTypeFailed = 500
		}
		#endregion

		/// <summary>
		/// Same as InsertProcessIni except that the DTO is built with ToImportListDTO(1).
		/// </summary>
		public void InsertProcessConfirm(Models.ComInteropDTO.IProcessHeader processHeader)
		{
			// log
			Logger.Log.Info("InsertProcessConfirm started ...");

			// reset error code
			ResetErrorInfo();

			// log
			Logger.Log.Debug("processHeader: " + JsonConvert.SerializeObject(processHeader));

			string requestUri = string.Format("{0}/LO/ProcessCH/Import?user={1}&company={2}", this._wmsEnvironment, this._wmsApplicationUser, this._companyCode);
			requestUri = $"/api/v1/{requestUri}";
            HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));

			// query
			var processCHImportListDTO = processHeader.ToImportListDTO(1); // insert process header
			var content = new StringContent(JsonConvert.SerializeObject(processCHImportListDTO), Encoding.UTF8, "application/json");
			httpRequestMessage.Content = content;

			try
			{
				// log
				Logger.Log.Debug("request Uri: " + httpRequestMessage.RequestUri.OriginalString);

				// inserimento CH per confermare il pick
				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;
				// raise exception if the call failed
				httpResponse.EnsureSuccessStatusCode();

				// deserialize response
				var importResultListDTO = JsonConvert.DeserializeObject<ImportResultListDTO>(httpResponse.Content.ReadAsStringAsync().Result);

				// error list
				var errors = importResultListDTO.ResultList.Where(x => x.OperationResult == ImportOperationResult.Error);
				// Per-item rejections are logged and do not change ErrorCode.
				foreach (var error in errors)
				{
					// log
					Logger.Log.Error("ProcessCH import failed " + error.ObjectKey.ToString() + ": '" + error.Message + "'");
				}
			}
			catch (Exception ex)
			{
				// set error info
				_errorCode = (int)ErrorCodes.ProcessCH_ImportFailed;
				_errorMessage = ex.Message;

				// log
				Logger.Log.Error("InsertProcessConfirm failed: " + ex.Message + ex.StackTrace);
			}
		}

		/// <summary>
		/// Runs WMSSynch.exe and waits for it to finish. It does not use the HttpClient, so it
		/// works without Initialize, and it takes the environment from its parameter rather than
		/// from the stored field.
		/// </summary>
		public void ExecuteSynch(string wmsEnvironment, string tseEnvironmentsIniFile)
		{
			// log
			Logger.Log.Info("ExecuteSynch started ...");

			// reset error code
			ResetErrorInfo();

			try
			{
				Console.WriteLine(this._synchronizerPath);

				// path di wmssynch
				string syncExe = "WMSSynch.exe";
				// For environment PR"OD and ini path C:\cfg\tse.ini the arguments become
				// /ambiente:"PROD" /environments:"C:\cfg\tse.ini" /WriteLog:false. Quotes are
				// stripped so a value cannot close its quoted argument early; a null environment
				// gives /ambiente:"", and an empty ini path omits /environments.
				string syncPath = Path.Combine(_synchronizerPath, syncExe);

				// variabile con gli argomenti per wmssynch
				string syncArgument = "";

				// Ambiente WMS
				syncArgument = "/ambiente:\"" + (wmsEnvironment ?? "").Replace("\"", "") + "\"";

				// environment file (tse.ini)
				if (!String.IsNullOrEmpty(tseEnvironmentsIniFile))
				{
					// lo faccio solo se esiste il file
					syncArgument += @" /environments:""" + tseEnvironmentsIniFile.Replace("\"", "") + @"""";
				}

				// non scribo nessun file di log
				syncArgument += @" /WriteLog:false";

				// prepara processo
				ProcessStartInfo wmsSyncProcInfo = new ProcessStartInfo(syncPath);

				// argomenti del processo
				wmsSyncProcInfo.Arguments = syncArgument;

				// cartella del processo
				wmsSyncProcInfo.WorkingDirectory = _synchronizerPath;

				// finestra del processo
				wmsSyncProcInfo.UseShellExecute = false;
				// UseShellExecute must be false for RedirectStandardOutput to work; CreateNoWindow
				// keeps the child's console window hidden.
				wmsSyncProcInfo.CreateNoWindow = true;

				// output
				wmsSyncProcInfo.RedirectStandardOutput = true;


				// log
				Logger.Log.Debug("cmd: " + wmsSyncProcInfo.FileName + " " + wmsSyncProcInfo.Arguments + " - workingDirectory: " + wmsSyncProcInfo.WorkingDirectory);

				// processo di run della sincro
				Process wmsSyncProc = new Process();

				// config
				wmsSyncProc.StartInfo = wmsSyncProcInfo;

				// run !!!
				bool started = wmsSyncProc.Start();
				// read the redirected output so the synchronizer never blocks on a full pipe
				wmsSyncProc.StandardOutput.ReadToEnd();
				// Waits with no timeout, so a synchronizer that never exits blocks this call. The
				// exit code is not inspected: only exceptions, such as a missing executable at
				// Start, set SynchronizationFailed.
				wmsSyncProc.WaitForExit();
				wmsSyncProc.Dispose();
			}
			catch (Exception ex)
			{
				// set error info
				_errorCode = (int)ErrorCodes.SynchronizationFailed;
				// SynchronizationFailed (300) is recorded, and the caller sees it through
				// ErrorCode.
				_errorMessage = ex.Message;

				// log
				Logger.Log.Error("ExecuteSynch failed: " + ex.Message + ex.StackTrace);
			}
		}

		/// <summary>
		/// Posts an empty filter "{}" and maps each element of the response's "data" array to a
		/// ProcessTypeCHSearchResultItem. The array is returned as object for COM. errori is
		/// written only on failure.
		/// </summary>
		public object ProcessTypeCHSearch(ref string errori)
		{
			var searchResultItemList = new List<ProcessTypeCHSearchResultItem>();

			string requestUri = string.Format("{0}/LO/ProcessTypeCH/search?user={1}&company={2}", this._wmsEnvironment, this._wmsApplicationUser, this._companyCode);
			requestUri = $"/api/v1/{requestUri}";
            HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));
			httpRequestMessage.Content = new StringContent("{}", Encoding.UTF8, "application/json");

			try
			{
				// log
				Logger.Log.Debug("request Uri: " + httpRequestMessage.RequestUri.OriginalString);

				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;

				// raise exception if the call failed
				httpResponse.EnsureSuccessStatusCode();

				// ok
				string serviceResponse = "";

				// get response body
				serviceResponse = httpResponse.Content.ReadAsStringAsync().Result;

				// json deserialize
				JObject dataObjJson = JObject.Parse(serviceResponse);

				// items
				var processtypeItems = from f in dataObjJson["data"] select f;
				// Each numeric field is cast to int and then to short; a missing or null value
				// throws and jumps to the catch. A missing "data" property makes the query throw
				// the same way, giving an empty array.
				foreach (JToken processtypeItem in processtypeItems)
				{
					searchResultItemList.Add(new ProcessTypeCHSearchResultItem
					{
						description = (string)processtypeItem["description"],
						indEv = (short)(int)processtypeItem["indEv"],
						indMode = (short)(int)processtypeItem["indMode"],
						indOpass = (short)(int)processtypeItem["indOpass"],
						indState = (short)(int)processtypeItem["indState"],
						processtype = (string)processtypeItem["processtype"]
					});
				}

				// ok
				return searchResultItemList.ToArray();
			}
			catch (Exception ex)
			{
				// imposto errore
				_errorCode = (int)ErrorCodes.ProcessTypeCHFailed;
				_errorMessage = ex.Message;

				errori = this._errorMessage;

				// log
				Logger.Log.Error("ProcessTypeCHFailed failed: " + ex.Message + ex.StackTrace);

				// Returns the items collected before the exception: if the third element lacks
				// indEv, the first two come back alongside the error.
				return searchResultItemList.ToArray();
			}
		}

		/// <summary>
		/// Same flow as ProcessTypeCHSearch, but it sends a fixed filter and reads only description
		/// and location. Failures use ProcessTypeCHFailed (400).
		/// </summary>
		public object LocationWHSearch(ref string errori)
		{
			var searchResultItemList = new List<LocationWHSearchResultItem>();

			string requestUri = string.Format("{0}/LO/locationWH/search?user={1}&company={2}", this._wmsEnvironment, this._wmsApplicationUser, this._companyCode);
            requestUri = $"/api/v1/{requestUri}";
            HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));

			string jsonString = "{\"filters\": {\"items\": [{\"operator\": 0,\"items\": [ {\"propertyName\": \"flgIsloc\", \"comparer\": 0,\"value\": \"1\",\"operator\": 0}]},{\"operator\": 1,\"items\": [{       \"operator\": 0,\"items\": [{\"propertyName\": \"usageLo11\",\"comparer\": 0,\"value\": \"8\",\"operator\": 2}, {\"propertyName\": \"usageLo11\",\"comparer\": 0,\"value\": \"9\", \"operator\": 2}]}]}],\"operator\": 0}}";

			// The literal is parsed and reserialized before the try, so an edit that makes it
			// invalid JSON throws to the caller instead of setting errori.
			JObject jSearchObj = JObject.Parse(jsonString);
			httpRequestMessage.Content = new StringContent(JsonConvert.SerializeObject(jSearchObj), Encoding.UTF8, "application/json");

			try
			{
				// log
				Logger.Log.Debug("request Uri: " + httpRequestMessage.RequestUri.OriginalString);

				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;

				// raise exception if the call failed
				httpResponse.EnsureSuccessStatusCode();

				// ok
				string serviceResponse = "";

				// get response body
				serviceResponse = httpResponse.Content.ReadAsStringAsync().Result;

				// json deserialize
				JObject dataObjJson = JObject.Parse(serviceResponse);

				// items
				var locationItems = from f in dataObjJson["data"] select f;
				// Casting a missing token to string yields null instead of throwing, so incomplete
				// items are kept with null fields.
				foreach (JToken locationItem in locationItems)
				{
					searchResultItemList.Add(new LocationWHSearchResultItem
					{
						description = (string)locationItem["description"],
						location = (string)locationItem["location"]
					});
				}


				// ok
				return searchResultItemList.ToArray();
			}
			catch (Exception ex)
			{
				// imposto errore
				_errorCode = (int)ErrorCodes.ProcessTypeCHFailed;
				// Uses the same code (400) as ProcessTypeCHSearch, so ErrorCode alone cannot tell
				// the two searches apart.
				_errorMessage = ex.Message;

				errori = this._errorMessage;

				// log
				Logger.Log.Error("LocationWHSearchFailed failed: " + ex.Message + ex.StackTrace);

				return searchResultItemList.ToArray();
			}
		}

		/// <summary>
		/// Same flow as the other searches, with its own code WHOperationTypeFailed (500).
		/// </summary>
		public object WHOperTypeSearch(ref string errori)
		{
			var searchResultItemList = new List<WHOperTypeCHSearchResultItem>();

			// Built by concatenation with only the user parameter, e.g.
			// "/api/v1/ENV/LO/WhOperTypeCH/search?user=admin", so unlike the other URIs it carries
			// no company.
			string requestUri = "/api/v1/" + this._wmsEnvironment + "/LO/WhOperTypeCH/search?user=" + this._wmsApplicationUser;
			HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));
			httpRequestMessage.Content = new StringContent("{}", Encoding.UTF8, "application/json");

			try
			{
				// log
				Logger.Log.Debug("request Uri: " + httpRequestMessage.RequestUri.OriginalString);

				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;

				// raise exception if the call failed
				httpResponse.EnsureSuccessStatusCode();

				// ok
				string serviceResponse = "";

				// get response body
				serviceResponse = httpResponse.Content.ReadAsStringAsync().Result;

				// json deserialize
				JObject dataObjJson = JObject.Parse(serviceResponse);

				// items
				var processtypeItems = from f in dataObjJson["data"] select f;
				// indOptype must be present and numeric; otherwise the cast throws and only
				// earlier items are returned.
				foreach (JToken processtypeItem in processtypeItems)
				{
					searchResultItemList.Add(new WHOperTypeCHSearchResultItem
					{
						description = (string)processtypeItem["description"],
						indOptype = (short)(int)processtypeItem["indOptype"],
						whopertype = (string)processtypeItem["whopertype"]
					});
				}

				// ok
				return searchResultItemList.ToArray();
			}
			catch (Exception ex)
			{
				// imposto errore
				_errorCode = (int)ErrorCodes.WHOperationTypeFailed;
				_errorMessage = ex.Message;

				errori = this._errorMessage;

				// log
				Logger.Log.Error("WHOperationTypeFailed failed: " + ex.Message + ex.StackTrace);

				return searchResultItemList.ToArray();
			}
		}

		/// <summary>
		/// Posts serial-number tag details to TagDetailCO/Import. It neither resets nor sets the
		/// error fields: transport and status failures are logged with the URI and rethrown, which
		/// a COM caller receives as a failed call.
		/// </summary>
		public void SendTagDetailSN(PELTEVIK.Models.ComInteropDTO.TagDetailSN tagDetailSN)
		{
			string requestUri = string.Format("{0}/LO/TagDetailCO/Import?user={1}&company={2}", this._wmsEnvironment, this._wmsApplicationUser, this._companyCode);
			requestUri = $"/api/v1/{requestUri}";
			HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));

			// query
			var tagDetailCOImportListDTO = tagDetailSN.ToImportListDTO(0);
			var content = new StringContent(JsonConvert.SerializeObject(tagDetailCOImportListDTO), Encoding.UTF8, "application/json");
			httpRequestMessage.Content = content;

			try
			{
				// chiamata http
				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;

				// controllo se la chiamata è stata effettuata
				httpResponse.EnsureSuccessStatusCode();

				// leggo i risultati
				var importResultListDTO = JsonConvert.DeserializeObject<ImportResultListDTO>(httpResponse.Content.ReadAsStringAsync().Result);

				// analizzo i messaggi di errore
				var errors = importResultListDTO.ResultList.Where(x => x.OperationResult == ImportOperationResult.Error);
				// Per-item rejections go to the console and the log but are not thrown, so the
				// call still succeeds.
				foreach (var error in errors)
				{
					// log
					Console.WriteLine("Fallita esportazione " + error.ObjectKey.ToString() + " con la seguente motivazione: '" + error.Message + "'");

					Logger.Log.Error("Fallita esportazione " + error.ObjectKey.ToString() + " con la seguente motivazione: '" + error.Message + "'");
				}
			}
			catch (Exception)
			{
				//log
				Logger.Log.Error("Chiamata a '" + requestUri + "' non riuscita");
				// "throw;" rethrows the original exception with its stack trace intact.
				throw;
			}
		}

		/// <summary>
		/// Posts a masterKey to ProcessCH/processvoidable. Like SendTagDetailSN, it logs per-item
		/// rejections and rethrows transport or status failures without touching the error fields.
		/// </summary>
		public void ProcessVoidable(string masterKey)
		{
			string requestUri = string.Format("{0}/LO/ProcessCH/processvoidable?company={1}&user={2}", this._wmsEnvironment, this._companyCode, this._wmsApplicationUser);
			requestUri = $"/api/v1/{requestUri}";
			HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));

			// creo la stringa di request
			string jsonString = "{\"masterKey\": " + JsonConvert.ToString(masterKey ?? "") + "}";
			// JsonConvert.ToString quotes and escapes the key, so a"b is sent as "a\"b" and null
			// as "". Parsing then reserializing yields the same object.
			JObject jSearchObj = JObject.Parse(jsonString);

			// inserisco l'oggetto di ricerca nel corpo della request
			httpRequestMessage.Content = new StringContent(JsonConvert.SerializeObject(jSearchObj), Encoding.UTF8, "application/json");

			try
			{
				// chiamata http
				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;

				// controllo se la chiamata è stata effettuata
				httpResponse.EnsureSuccessStatusCode();

				// leggo i risultati
				var importResultListDTO = JsonConvert.DeserializeObject<ImportResultListDTO>(httpResponse.Content.ReadAsStringAsync().Result);

				// analizzo i messaggi di errore
				var errors = importResultListDTO.ResultList.Where(x => x.OperationResult == ImportOperationResult.Error);
				// Rejected items are written to the console and the log only.
				foreach (var error in errors)
				{
					// log
					Console.WriteLine("Fallita esportazione " + error.ObjectKey.ToString() + " con la seguente motivazione: '" + error.Message + "'");

					Logger.Log.Error("Fallita esportazione " + error.ObjectKey.ToString() + " con la seguente motivazione: '" + error.Message + "'");
				}
			}
			catch (Exception)
			{
				//log
				Logger.Log.Error("Chiamata a '" + requestUri + "' non riuscita");
				// The caller gets the original exception; ErrorCode keeps its previous value.
				throw;
			}
		}

		/// <summary>
		/// Asks the server whether the process with this masterKey is voidable and writes the
		/// answer into the ref parameter. Failures set ProcessTypeCHFailed in the member fields,
		/// which are not reset first.
		/// </summary>
		public void CheckProcessVoidable(string masterKey, ref int voidable)
		{
			string requestUri = string.Format("{0}/LO/ProcessCH/checkprocessvoidable?company={1}&user={2}", this._wmsEnvironment, this._companyCode, this._wmsApplicationUser);
			requestUri = $"/api/v1/{requestUri}";
			HttpRequestMessage httpRequestMessage = new HttpRequestMessage(HttpMethod.Post, requestUri);
			httpRequestMessage.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			httpRequestMessage.Headers.Add("Authorization-Scope", this._wmsEnvironment);
			httpRequestMessage.Headers.Add("Authorization", "Basic " + this.Base64Encode(this._userName + ":" + this._password));

			// creo la stringa di request
			string jsonString = "{\"masterKey\": " + JsonConvert.ToString(masterKey ?? "") + "}";
			JObject jSearchObj = JObject.Parse(jsonString);

			// inserisco l'oggetto di ricerca nel corpo della request
			httpRequestMessage.Content = new StringContent(JsonConvert.SerializeObject(jSearchObj), Encoding.UTF8, "application/json");

			try
			{
				// log
				Logger.Log.Debug("request Uri: " + httpRequestMessage.RequestUri.OriginalString);

				HttpResponseMessage httpResponse = _httpClient.SendAsync(httpRequestMessage).Result;
				// raise exception if the call failed
				httpResponse.EnsureSuccessStatusCode();

				// ok
				string serviceResponse = httpResponse.Content.ReadAsStringAsync().Result;
				// The dynamic JObject reads the top-level "voidable" property, which is converted
				// to int when assigned, so {"voidable":1} sets voidable to 1. The assignment is
				// the last step, so any failure leaves the caller's value unchanged.
				dynamic jsonProcessVoidableResponse = JObject.Parse(serviceResponse);

				// leggo la voidable
				voidable = jsonProcessVoidableResponse.voidable;
			}
			catch (Exception ex)
			{
				// imposto errore
				_errorCode = (int)ErrorCodes.ProcessTypeCHFailed;
				// The same code (400) is used by the process-type and location searches.
				_errorMessage = ex.Message;

				// log
				Logger.Log.Error("ProcessVoidable failed: " + ex.Message + ex.StackTrace);
			}
		}
	}
}
