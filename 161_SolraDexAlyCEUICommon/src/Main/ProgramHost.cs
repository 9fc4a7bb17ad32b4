/*
 * Hosts the programs of one client session and routes the messages between them and the outside.
 * Incoming messages come as JSON strings (deserialized with this class as the part serializer) or
 * as ProteoMessage objects. They are dispatched by direction and command to session handling, to
 * workarea queries or to the program found in Programs. Outgoing messages all pass through
 * SendMessage, which raises either the JSON event or the object event depending on JsonMode. Until
 * the session exists, CanProcess accepts only the GetSessionData response, and InitProtocol runs
 * only after that response has built the session. End disposes the programs, destroys the session
 * and releases the shared COM wrapper.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using EsbServiceCore.Message;
using NLog;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Environment;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Interop.Configurations;
using SolraDex.AlyCE.Interop.Helpers;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Serializers;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Shared;
using SolraDex.AlyCE.UI.Shared.Exceptions;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Main
{
	/// <summary>
	/// Subclasses supply the protocol start-up (InitProtocol) and the factory for concrete programs
	/// (CreateProgram); everything else about routing and session life is handled here.
	/// </summary>
	[SuppressMessage("Microsoft.Naming", "CA1724:TypeNamesShouldNotMatchNamespaces", MessageId = "SolraDex.AlyCE.UI.Common.Main")]
	public abstract class ProgramHost : IProgramHost, IProgramHostCommand, IProgramContainer, IPartSerializer
	{
		#region members

		protected static readonly ILogManager Logger = FrameworkServices.Logger;
		/// <summary>
		/// Receives the raw JSON text of messages in both directions, and only at debug level, so
		/// payload tracing can be switched on apart from the main logger.
		/// </summary>
		private static readonly Logger Messages = LogManager.GetLogger("VBR_MESSAGES");
		/// <summary>
		/// Keyed by each program's Id. InternalCreateProgram adds entries, and Dictionary.Add
		/// throws on a duplicate Id. Release removes entries, and the count also answers the
		/// CanEndWorkarea and CanChangeCompany queries.
		/// </summary>
		protected readonly IDictionary<Guid, Program> Programs;
		/// <summary>
		/// Set by Start. It is used as the correlation id of the session request, as the sender id
		/// given to both notify events and as the SessionID of the user configuration.
		/// </summary>
		protected string SessionId;
		private readonly ISessionService _sessionService;
		/// <summary>
		/// Created on each successful session creation or update and released by End, so at most
		/// one wrapper is held at a time.
		/// </summary>
		private IVB6ComWrapper _globalComWrapper;

		#endregion


		#region interface member

		/// <summary>
		/// Chooses the outgoing channel in SendMessage: true raises NotifyMessage with serialized
		/// JSON, false raises NotifyProteoMessage with the message object.
		/// </summary>
		public bool JsonMode { get; set; }

		#endregion


		protected ProgramHost()
		{
			Programs = new Dictionary<Guid, Program>();
			_sessionService = new SessionService();
		}

		/// <summary>
		/// First looks for an exact match on the application id carried by the message. Failing
		/// that, it returns the first program whose CanProcess accepts the message, in dictionary
		/// enumeration order. Returns null when nothing matches.
		/// </summary>
		private Program GetProgram(ProteoMessage msg)
		{
			if (msg == null) throw new ArgumentNullException("msg");
			Guid programid = Utils.GetAppId(msg);
			if (Programs.ContainsKey(programid)) return Programs[programid];

			//se la key è vuota provo a cercare un programma che sappia gestire il messaggio...
			foreach (Guid key in Programs.Keys)
			{
				if (Logger.IsDebugEnabled()) Logger.Debug("scanning programs for program '{0}'", msg.FormId);
				Program program = Programs[key];
				if (program.CanProcess(msg) == false) continue;
				return program;
			}

			if (Logger.IsWarnEnabled()) Logger.Warn("program '{0}' not found: message discarded => ", msg.FormId, msg);
			return null;
		}

		#region abstract members

		/// <summary>
		/// Called once the session has been created from the GetSessionData response.
		/// </summary>
		protected abstract void InitProtocol();
		/// <summary>
		/// The returned program must carry a non-empty Id that is not already in Programs.
		/// </summary>
		protected abstract Program CreateProgram(ProteoMessage msg);

		#endregion


		#region IProgramHost Members

		/// <summary>
		/// Both strings must be non-empty or ArgumentNullException is thrown. Only sessionId and
		/// jsonMode are kept here.
		/// </summary>
		public virtual void Start(string sessionId, string initializationContext, bool jsonMode)
		{
			if (string.IsNullOrEmpty(sessionId)) throw new ArgumentNullException("sessionId");
			if (string.IsNullOrEmpty(initializationContext)) throw new ArgumentNullException("initializationContext");
			SessionId = sessionId;
			JsonMode = jsonMode;
		}

		protected void InitSessionData()
		{
			// CorrelationId takes SessionId, so Start must have run before this request is built.
			var msg = new ProteoMessage
					  	{
					  		Id = Guid.NewGuid(),
							CorrelationId = SessionId,
							MessageType = ProteoMessageType.Request,
							Direction = ProteoMessageDirection.Proteo_Service,
							ProteoToServiceCommand = ProteoToServiceCommands.GetSessionData,
					  	};
			SendMessage(msg);

			if (Logger.IsInfoEnabled()) Logger.Info("SessionData request sent");
		}

		#region IProgramContainer Members

		public virtual void End()
		{
			// The keys are copied to an array first, so that disposing a program can change
			// Programs without breaking the enumeration. The ContainsKey check then skips keys
			// that have been removed in the meantime.
			var keys = new Guid[Programs.Count];
			Programs.Keys.CopyTo(keys, 0);

			foreach (Guid key in keys)
			{
				if (Programs.ContainsKey(key))
					Programs[key].Dispose();
			}

			//distruzione sessione corrente
			_sessionService.DestroyCurrentSession();

			//rilascio componenti COM utilizzati nella sessione
			VB6ComWrapperFactory.Release(_globalComWrapper);
			_globalComWrapper = null;
		}

		private void InternalCreateProgram(ProteoMessage msg)
		{
			// Handlers are attached before the Id check. An empty Id throws ArgumentException, and
			// the program is never added to Programs.
			var program = CreateProgram(msg);
			program.UnhandledException += OnUnhandledException;
			program.NotifyProteoMessage += SendMessage;
			if (program.Id == Guid.Empty) throw new ArgumentException("ProgramId empty");

			Programs.Add(program.Id, program);
		}

		#endregion

		#endregion

		#region IPartSerializer Members

		/// <summary>
		/// Always returns a JObject with a single property named after the part key. Render and
		/// overlay actions use their own serializers, a CHostServiceMessage is embedded through its
		/// ToJSon output, and any other value goes into JProperty as it is.
		/// </summary>
		public JObject SerializePart(KeyValuePair<string, object> part)
		{
			if (part.Value is VBRenderAction) return VBRenderActionSerializer.SerializeVBRenderAction(part);
			if (part.Value is VBROverlayAction) return VBROverlayActionSerializer.SerializeVBROverlayAction(part);

			if (part.Value is CHostServiceMessage)
			{
				var msg = (CHostServiceMessage)part.Value;
				var prop = new JProperty(part.Key, msg.ToJSon());
				var o = new JObject();
				o.Add(prop);
				return o;
			}

			var property = new JProperty(part.Key, part.Value);
			var obj = new JObject();
			obj.Add(property);
			return obj;
		}

		/// <summary>
		/// The match on partType is exact and case-sensitive. ServiceInfo gives back an untyped
		/// Json.NET object, and any other unknown type throws ArgumentOutOfRangeException.
		/// </summary>
		public object DeserializePart(string partType, string jsonString)
		{
			if (string.Equals("ServiceInfo", partType))
			{
				return JsonConvert.DeserializeObject(jsonString);
			}

			if (string.Equals("StartProcessInfo", partType))
			{
				return ProteoMessageSerializer.DeserializeStartProcessInfo(jsonString);
			}

			if (string.Equals("VBRenderAction", partType))
			{
				return VBRenderActionSerializer.DeserializeVBRenderAction(jsonString);
			}

			throw new ArgumentOutOfRangeException(string.Format("Impossibile serializzare la part: {0}", partType));
		}

		#endregion

		#region IProgramContainer.OnMessage

		public event NotifyProteoMessageEventHandler NotifyProteoMessage;
		public event NotifyMessageEventHandler NotifyMessage;

		/// <summary>
		/// The raw text is logged before deserializing, so a payload that fails to parse still
		/// appears in the message log.
		/// </summary>
		public void OnMessage(string msg)
		{
			if (Messages.IsDebugEnabled) Messages.Debug(msg);
			ProteoMessage proteoMsg = ProteoMessageSerializer.Deserialize(msg, this);
			OnMessage(proteoMsg);
		}

		/// <summary>
		/// In JSON mode the message is serialized only when someone subscribes to NotifyMessage.
		/// With no subscriber on the chosen event, the message is dropped without error. The
		/// handler is copied to a local first so that the null check and the call see the same
		/// delegate.
		/// </summary>
		protected virtual void SendMessage(ProteoMessage msg)
		{
			if (msg == null) throw new ArgumentNullException("msg");

			if (msg.Parts == null || msg.Parts.Count == 0)
				if (Logger.IsDebugEnabled()) Logger.Debug("Sending a message without parts...");

			if (JsonMode)
			{
				var handler = NotifyMessage;
				if (handler != null)
				{
					var payload = ProteoMessageSerializer.Serialize(msg, this);
					if (Messages.IsDebugEnabled) Messages.Debug(payload);
					handler(SessionId, payload);
				}
			}
			else
			{
				var handler = NotifyProteoMessage;
				if (handler != null) handler(SessionId, msg);
			}


		}

		/// <summary>
		/// Messages rejected by CanProcess are logged and dropped before any routing. After that,
		/// Service_Proteo messages are matched on their type and command pair, Device_Proteo
		/// messages on their device command, and any other direction is ignored.
		/// </summary>
		public void OnMessage(ProteoMessage msg)
		{
			if (msg == null) throw new ArgumentNullException("msg");

			//discard messages
			if (CanProcess(msg) == false)
			{
				if (Logger.IsWarnEnabled()) Logger.Warn("message '{0}' discarded", msg);
				return;
			}

			//log
			if (msg.Parts == null || msg.Parts.Count == 0)
				if (Logger.IsDebugEnabled()) Logger.Debug("Receiving a message without parts...");

			//process
			switch (msg.Direction)
			{
				// Each service command handler below sits in its own try/catch, so a failure is
				// logged and never reaches the caller. A type and command pair that matches none
				// of them falls through to the final break.
				case ProteoMessageDirection.Service_Proteo:

					//Seleziono il messaggio di inizializzazione dei datiAzienda/Sessione			
					if (msg.MessageType == ProteoMessageType.Response && msg.ServiceToProteoCommand == ServiceToProteoCommands.GetSessionData)
					{
						try
						{
							// InternalCreateSession logs its own errors and passes on those up to
							// the creation of the session, so this catch also sees invalid session
							// data and a failed creation. InitProtocol runs only when this call
							// returns without throwing.
							ProcessSessionData(msg);
						}
						catch (Exception ex)
						{
							Logger.Error("errore nell'inizializzazione della sessione");
							Logger.Error(ex);
							// Returning here skips InitProtocol, so the protocol never starts on a
							// session that failed to build.
							return;
						}

						InitProtocol();
						break;
					}

					// Gestione dell'aggiornamento della sessione
					if (msg.MessageType == ProteoMessageType.Notify && msg.ServiceToProteoCommand == ServiceToProteoCommands.ModifySessionData)
					{
						try
						{
							// An update goes through the same path as creation, so the current
							// session is destroyed and rebuilt from the new data.
							UpdateSessionData(msg);
						}
						catch (Exception ex)
						{
							Logger.Error("errore nell'aggiornamento della sessione");
							Logger.Error(ex);
						}

						break;
					}

					//Messaggio di ritorno valori da un programma di gestione precedentemente collegato
					if (msg.MessageType == ProteoMessageType.Response && msg.ServiceToProteoCommand == ServiceToProteoCommands.ReturnValue)
					{
						try
						{
							Program program = GetProgram(msg);
							program.OnMessage(msg);
						}
						catch (Exception ex)
						{
							Logger.Error("errore nel ritorno valori al programma chiamante");
							Logger.Error(ex);
						}

						break;
					}

					//Avvio della gestione collegata da legacy
					if (msg.MessageType == ProteoMessageType.Request && msg.ServiceToProteoCommand == ServiceToProteoCommands.CreateProgram)
					{
						try
						{
							// The new program is looked up again by the message's application id.
							// If its Id differs from that id, GetProgram falls back to scanning
							// for a program that accepts the message.
							InternalCreateProgram(msg);
							Program program = GetProgram(msg);
							program.OnMessage(msg);
						}
						catch (Exception ex)
						{
							Logger.Error("errore avvio gestione collegata da legacy");
							Logger.Error(ex);
						}

						break;
					}

					if (msg.MessageType == ProteoMessageType.Request && msg.ServiceToProteoCommand == ServiceToProteoCommands.CloseProgram)
					{
						try
						{
							Program program = GetProgram(msg);
							if (program != null)
							{
								program.OnMessage(msg);
							}
							else
							{
								//ho visto che una delle principali cause di bug era la programma non trovato
								if (Logger.IsWarnEnabled())
									Logger.Warn("Error handling 'ServiceToProteoCommands.CloseProgram' request: program not found (already closed?). FormId: '{0}'", msg.FormId);
							}
						}
						catch (Exception ex)
						{
							Logger.Error("errore chiusura programma");
							Logger.Error(ex);
						}

						break;
					}

					//Messaggio da utilizzare come primo passo per richiedere
					//se è possibile modificare i dati aziendali.
					if (msg.MessageType == ProteoMessageType.Request && msg.ServiceToProteoCommand == ServiceToProteoCommands.CanChangeCompanyCode)
					{
						try
						{
							CanChangeCompany(msg);
						}
						catch (Exception ex)
						{
							Logger.Error("errore in risposta a CanChangeCompany");
							Logger.Error(ex);
						}

						break;
					}

					//Messaggio da utilizzare come primo passo per richiedere
					//se è possibile chiudere l'area di lavoro.
					if (msg.MessageType == ProteoMessageType.Request && msg.ServiceToProteoCommand == ServiceToProteoCommands.CanEndWorkarea)
					{
						try
						{
							CanEndWorkarea(msg);
						}
						catch (Exception ex)
						{
							Logger.Error("errore in risposta a CanEndWorkarea");
							Logger.Error(ex);
						}

						break;
					}

					//Messaggio da utilizzare per richiedere direttamente
					//la chiusura dell'area di lavoro.
					if (msg.MessageType == ProteoMessageType.Request && msg.ServiceToProteoCommand == ServiceToProteoCommands.CloseWorkarea)
					{
						try
						{
							// A direct close request performs the same teardown as End, with any
							// exception logged instead of thrown.
							End();
						}
						catch (Exception ex)
						{
							Logger.Error("errore in risposta a CloseWorkarea");
							Logger.Error(ex);
						}
					}

					break;

				// Unlike the service branch, nothing here is wrapped in try/catch, so errors from
				// End, creation or the program reach the caller of OnMessage. A CreateProgram
				// device message first creates the program and is then forwarded to it like any
				// other device message.
				case ProteoMessageDirection.Device_Proteo:
					if (msg.DeviceToProteoCommand == DeviceToProteoCommands.ClearProgramControl)
					{
						End();
						break;
					}

					if (msg.DeviceToProteoCommand == DeviceToProteoCommands.CreateProgram)
						InternalCreateProgram(msg);

					Program p = GetProgram(msg);
					if (p != null) p.OnMessage(msg);
					break;

				default:
					if (Logger.IsDebugEnabled()) Logger.Debug("OnMessage: message '{0}' ignored", msg);
					break;
			}
		}


		/// <summary>
		/// Before the session exists, only a Service_Proteo GetSessionData response is accepted.
		/// Afterwards, every message except that response is accepted, so a repeated session
		/// response is discarded and changes must arrive as ModifySessionData.
		/// </summary>
		bool CanProcess(ProteoMessage msg)
		{
			if (msg == null) throw new ArgumentNullException("msg");
			bool cond1 = msg.Direction == ProteoMessageDirection.Service_Proteo;
			bool cond2 = msg.MessageType == ProteoMessageType.Response && msg.ServiceToProteoCommand == ServiceToProteoCommands.GetSessionData;
			bool sessionCanInit = cond1 && cond2;

			if (!_sessionService.SessionCreated) return sessionCanInit;
			return !sessionCanInit;
		}

		/// <summary>
		/// The "status" part of the request is sent back as the original message id. The result is
		/// Yes when at least one program is hosted and No when Programs is empty. The service
		/// message travels as JSON in the "Response" part.
		/// </summary>
		void CanEndWorkarea(ProteoMessage msg)
		{
			if (msg == null) throw new ArgumentNullException("msg");
			string msgId = Convert.ToString(msg.Parts["status"]);
			var serviceMessage = new CHostServiceMessage(EMessageType.Command);

			serviceMessage.pipeName = "";
			serviceMessage.request.Command = ECommand.Custom;

			serviceMessage.request.Parameters.Add(EParameters.CommandCode, EGenericCustomCommand.CanEndWorkarea.ToString()); //CmdCode
			serviceMessage.request.Headers.Add(MessageHeaders.source, "vnext.programhost");
			serviceMessage.request.Headers.Add(MessageHeaders.target, "vnext.startupmanager");
			serviceMessage.request.Parameters.Add(EParameters.OriginalMessageId, msgId);
			serviceMessage.request.Parameters.Add(EParameters.SessionId, ServerSession.Current.IdSession.Id);

			// # di manager attivi.
			if (Programs.Count > 0)
			{
				serviceMessage.request.Parameters.Add(EParameters.Result, EResponse.Yes.ToString());
			}
			else
			{
				serviceMessage.request.Parameters.Add(EParameters.Result, EResponse.No.ToString());
			}

			var response = new ProteoMessage()
						   {
							   Id = Guid.NewGuid(),
							   Action = "proteo",
							   MessageType = ProteoMessageType.Response,
							   Direction = ProteoMessageDirection.Proteo_Service,
							   ProteoToServiceCommand = ProteoToServiceCommands.CanEndWorkarea,
						   };
			response.AddPart("Response", serviceMessage.ToJSon());
			SendMessage(response);
		}

		/// <summary>
		/// Builds the same reply as CanEndWorkarea, differing only in the command code and in the
		/// ProteoToServiceCommand of the response.
		/// </summary>
		void CanChangeCompany(ProteoMessage msg)
		{
			if (msg == null) throw new ArgumentNullException("msg");
			string msgId = Convert.ToString(msg.Parts["status"]);

			var serviceMessage = new CHostServiceMessage(EMessageType.Command);
			serviceMessage.pipeName = "";
			serviceMessage.request.Command = ECommand.Custom;
			serviceMessage.request.Parameters.Add(EParameters.CommandCode, EGenericCustomCommand.CanChangeCompanyCode.ToString()); //CmdCode
			serviceMessage.request.Headers.Add(MessageHeaders.source, "vnext.programhost");
			serviceMessage.request.Headers.Add(MessageHeaders.target, "vnext.startupmanager");
			serviceMessage.request.Parameters.Add(EParameters.SessionId, ServerSession.Current.IdSession.Id);
			serviceMessage.request.Parameters.Add(EParameters.OriginalMessageId, msgId);

			// # di manager attivi.
			if (Programs.Count > 0)
			{
				serviceMessage.request.Parameters.Add(EParameters.Result, EResponse.Yes.ToString());
			}
			else
			{
				serviceMessage.request.Parameters.Add(EParameters.Result, EResponse.No.ToString());
			}

			var response = new ProteoMessage()
						   {
							   Id = Guid.NewGuid(),
							   Action = "proteo",
							   MessageType = ProteoMessageType.Response,
							   Direction = ProteoMessageDirection.Proteo_Service,
							   ProteoToServiceCommand = ProteoToServiceCommands.CanChangeCompanyCode,
						   };

			response.AddPart("Response", serviceMessage.ToJSon());
			SendMessage(response);
		}

		private void ProcessSessionData(ProteoMessage msg)
		{
			if (Logger.IsInfoEnabled()) Logger.Info("ProcessSessionData response received");
			// A null or empty value here makes InternalCreateSession throw ArgumentNullException,
			// which OnMessage logs before skipping InitProtocol.
			var json = (string)msg.Parts["sessionresponsedata"];
			InternalCreateSession(json);
		}

		private void UpdateSessionData(ProteoMessage msg)
		{
			if (Logger.IsInfoEnabled()) Logger.Info("UpdateSessionData action received");
			var json = (string)msg.Parts["updatesessiondata"];
			InternalCreateSession(json);
		}

		private void InternalCreateSession(string json)
		{
			// Errors thrown below are logged at the end of this method. Those up to the creation of
			// the session are passed on to the caller; a failure of the COM wrapper after it leaves
			// the new session in place.
			if (string.IsNullOrEmpty(json)) throw new ArgumentNullException("json");

			// Becomes true once CreateCurrentSession returns. The catch block uses it to decide
			// whether the exception is passed on.
			bool sessionCreated = false;
			try
			{
				Stopwatch watch = Stopwatch.StartNew();

				var sessiondata = SessionDTO.Parse(json);
				if (Logger.IsDebugEnabled()) Logger.Debug("sessiondata deserialized => '{0}'", watch.Elapsed);

				var login = sessiondata.User;
				if (string.IsNullOrEmpty(login)) throw new InvalidOperationException("session 'user' null");

				if (string.IsNullOrEmpty(sessiondata.UserIdTP))
				{
					const string errorMessage = "id utente portale non definito per l'utente '{0}'. errore ignorato";
					Logger.Warn(string.Format(errorMessage, login));
				}

				//conversione cultura
				string culture = sessiondata.CultureInfo;
				// A missing culture falls back to the machine's installed UI culture. The bare
				// "it" is widened to "it-IT"; other values, such as "en" or "de-DE", pass through
				// unchanged.
				if (string.IsNullOrEmpty(culture)) culture = System.Globalization.CultureInfo.InstalledUICulture.Name;
				if (string.Equals("it", culture)) culture = culture + "-IT";
				if (Logger.IsDebugEnabled()) Logger.Debug("sessiondata cultureinfo => '{0}'", culture);
				var cultureInfo = new AlyCECulture(culture);

				//conversioni per il codice azienda
				var companyCode = sessiondata.IdAziendaAlyante;
				if (string.IsNullOrEmpty(companyCode))
				{
					string error = string.Format("azienda non esistente per l'utente: {0}", login);
					Logger.Fatal(error);
					throw new ProteoException(error);
				}

				//creazione effettiva della sessione
				string connectionString = sessiondata.ConnectionString;
				if (string.IsNullOrEmpty(connectionString))
				{
					const string error = "ConnectionString nulla o vuota";
					if (Logger.IsFatalEnabled()) Logger.Fatal(error);
					throw new ProteoException(error);
				}

				var userAccount = new UserAccount { UserName = login };

				// WorkingDate takes the current time at each creation or update, not a date taken
				// from the session data.
				var userConfig = new UserConfiguration(cultureInfo)
								 {
									 CompanyCode = companyCode,
									 WorkingDate = DateTime.Now,
									 IdSession = new SessionID(SessionId),
									 TenantCode = "AlyanteNext", // tenant_code
									 IsMultiDb = true
								 };

				((IUserConfiguration)userConfig).ConnectionString = connectionString;

				//creation
				_sessionService.DestroyCurrentSession();
				// The previous session is destroyed first, so both the first creation and later
				// updates leave exactly one current session.
				_sessionService.CreateCurrentSession(userAccount, userConfig);
				sessionCreated = true;

				// On an update a wrapper already exists. It is released before the new one is
				// created, so only one is held at a time.
				if (_globalComWrapper != null)
				{
					if (Logger.IsWarnEnabled()) Logger.Warn("GlobalComWrapper already initialized!");
					VB6ComWrapperFactory.Release(_globalComWrapper);
				}
				_globalComWrapper = VB6ComWrapperFactory.Create();
				// The new wrapper is registered in the application configuration of the session
				// that was just created.
				IAppConfigInfoSet global = FrameworkServices.Session.ApplicationConfiguration;
				var globalAppConfigInfo = new ComWrapperAppConfigInfo(_globalComWrapper);
				global.AddConfiguration(globalAppConfigInfo);

				if (Logger.IsInfoEnabled()) Logger.Info("session update terminated => '{0}'", watch.Elapsed);
			}
			catch (Exception ex)
			{
				Logger.Error("InternalCreateSession error");
				Logger.Error(ex);
				// Errors up to and including session creation are passed on; a later error in the
				// COM wrapper setup is only logged.
				if (!sessionCreated) throw;
			}
		}

		/// <summary>
		/// Hands over the wrapper currently held, which is null before the first session and after
		/// End.
		/// </summary>
		public void RefreshSessionOnValidThread()
		{
			_sessionService.RefreshSessionOnValidThread(_globalComWrapper);
		}

		#endregion

		#region IProgramContainer.UnhandledException

		public event EventHandler<ProgramUnhandledExceptionEventArgs> UnhandledException;

		/// <summary>
		/// The sender is kept as passed in by the program that raised it, so subscribers can tell
		/// which program failed.
		/// </summary>
		private void OnUnhandledException(object sender, ProgramUnhandledExceptionEventArgs e)
		{
			EventHandler<ProgramUnhandledExceptionEventArgs> handler = UnhandledException;
			if (handler != null) handler(sender, e);
		}

		#endregion

		#region IProgramHostCommand Members

		/// <summary>
		/// A null program is ignored. Otherwise the program is disposed and then removed from
		/// Programs by its Id, so a later End does not see it.
		/// </summary>
		public void Release(Program program)
		{
			if (program == null) return;
			program.Dispose();
			Programs.Remove(program.Id);
		}

		#endregion
	}
}
