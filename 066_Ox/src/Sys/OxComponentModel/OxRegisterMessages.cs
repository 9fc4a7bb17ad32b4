/*
 * Keeps a process-wide registry that pairs string ids with message types, and resolves, reads and
 * dispatches messages through the MessageTypeInfo entries it holds. A static constructor first
 * loads lists of allowed message, value, user, nullable, untyped and system types from attributes
 * on this class's own assembly. StartRecording then creates the registry once and scans every
 * loaded assembly for OxSetIdMessageAttribute entries and, where an assembly opts in, for types
 * carrying OxIdMessageAttribute. It also hooks AssemblyLoad so that assemblies loaded later are
 * scanned the same way. The assembly-level attributes declared below steer that scan: whether
 * dispatching is on, whether types are scanned automatically, and whether the entry assembly
 * allows manual registration. Lookups need StartRecording to have run, because the registry list
 * is created there and CheckContext throws until then.
 */
namespace Ox.Sys.OxComponentModel
{
	using System;
	using System.Reflection;
	using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
	using Ox.Framework.Sys.RegisterClasse.Classes;
	using Ox.Framework.Sys.PRISATROCollection;
	using Ox.Framework.Sys.Utils;
	using Ox.Sys.JalsaLio.Contracts;
	using Ox.Sys.ModelException;

	/// <summary>
	/// This is the main API to manage the Message.
	/// Available for all application : Webs services, classic application, Windows services and others
	/// </summary>
	public static class OxRegisterMessages
	{
		#region InnerFactoryMessageTypeInfo
		/// <summary>
		/// Concrete subclass that lets the registry create an _IdMessageAttribute through its
		/// internal parameterless constructor. The result is an id-less factory with no handler
		/// type, shared by all manual registrations.
		/// </summary>
		private sealed class InnerFactoryMessageTypeInfo : _IdMessageAttribute
		{

		}
		#endregion

		#region OxRegisterMessageHandlers
		/// <summary>
		/// Automatically register messages.
		/// </summary>
		[UnauthorizedRegistrationMessage]
		[NoRegisterType]
		internal sealed class OxRegisterMessageHandlers : AbstractAppDomainHandler
		{
			#region Method
			/// <summary>
			/// Starts recording with the entry assembly of the app-domain context when the sender
			/// supplies one, and otherwise with the process entry assembly. StartRecording ignores
			/// repeat calls, so running this again has no effect.
			/// </summary>
			protected override void DoInitialize(object sender)
			{
				if (sender is IOxAppDomainContext)
				{
					OxRegisterMessages.StartRecording((IOxAppDomainContext)sender);
				}
				else
				{
					OxRegisterMessages.StartRecording();
				}
			}

			protected override void DoFinalize(object sender)
			{

			}
			#endregion
		}
		#endregion

		#region delegate
		private delegate MessageTypeInfo SetIdMessageTypeHandler(string Id, System.Type type, _IdMessageAttribute factory, bool enabledDispatchMessage);

		/// <summary>
		/// Registration function used by SetIdMessage(string, Type). It starts as the
		/// always-throwing UnAuthorizedManuallyRegisterMessage and is swapped for InnerSetIdMessage
		/// only when the entry assembly carries OxManuallyRegisterMessageAttribute with Authorize
		/// true.
		/// </summary>
		static private SetIdMessageTypeHandler SetIdFunction = new SetIdMessageTypeHandler(UnAuthorizedManuallyRegisterMessage);
		#endregion

		#region Fields
		/// <summary>
		/// Synchronized list of every registered entry, searchable by id and by type. It stays null
		/// until StartRecording creates it.
		/// </summary>
		static private IITCList<MessageTypeInfo> registerMessageTypeInfo;

		/// <summary>
		/// Set once, inside the lock, by the first StartRecording call. CheckContext throws
		/// NotStartedRegisterMessageException while it is false.
		/// </summary>
		static private bool init;
		/// <summary>
		/// default
		/// </summary>
		static private bool enabledDispatchMessage;

		/// <summary>
		/// inner cache
		/// </summary>
		static private readonly _IdMessageAttribute innerFactoryMessageTypeInfo = new InnerFactoryMessageTypeInfo();

		/// <summary>
		/// These six lists are filled by the static constructor and only read afterwards. Each
		/// classification method matches a type against every entry of one list through ClassUtils.
		/// </summary>
		private static Type[] _MessageTypeAuthorized;
		private static Type[] _TypeOfSystemMessage;
		private static Type[] _ValueTypeAuthorized;
		private static Type[] _UntypedMessage;
		private static Type[] _NullableTypeMessageAuthorized;
		private static Type[] _UserMessageTypeAuthorized;
		#endregion

		#region Inner Message security
		/// <summary>
		/// Reads the classification lists from attributes on this class's own assembly, so they
		/// exist before any classification runs. That includes the check made inside the
		/// OxSetIdMessageAttribute constructor.
		/// </summary>
		static OxRegisterMessages()
		{
			_MessageTypeAuthorized = GetMessageTypeAuthorized();
			_TypeOfSystemMessage = GetTypeOfSystemMessage();
			_ValueTypeAuthorized = Get_ValueTypeAuthorized();
			_UntypedMessage = GetUntypedMessage();
			_NullableTypeMessageAuthorized = GetNullableTypeMessageAuthorized();
			_UserMessageTypeAuthorized = GetUserMessageTypeAuthorized();
		}
		#endregion

		#region Inner category
		/// <summary>
		/// Both Find overloads give null when nothing is registered under the key, and callers turn
		/// that null into their own exceptions.
		/// </summary>
		private static MessageTypeInfo InnerGetType(Type type)
		{
			return registerMessageTypeInfo.Find(type);
		}

		private static MessageTypeInfo InnerGetType(string id)
		{
			return registerMessageTypeInfo.Find(id);
		}

		private static bool InnerIsRegistered(Type typeOfMessage)
		{
			return registerMessageTypeInfo.Contains(typeOfMessage);
		}

		private static bool InnerIsRegistered(string id)
		{
			return registerMessageTypeInfo.Contains(id);
		}

		/// <summary>
		/// Assumes an entry exists for the key; callers check registration first.
		/// </summary>
		private static OxIdentityMessage InnerGetIdentity(Type type)
		{
			return InnerGetType(type).Identity;
		}

		private static OxIdentityMessage InnerGetIdentity(string id)
		{
			return InnerGetType(id).Identity;
		}
		#endregion

		/// <summary>
		/// Security dispatch Message
		/// </summary>
		static public bool EnabledDispatchMessage
		{
			get
			{
				return enabledDispatchMessage;
			}
		}

		static public bool IsStarting
		{
			get
			{
				return init;
			}
		}

		/// <summary>
		/// Registers messages from assemblies loaded after StartRecording, using the dispatch flag
		/// computed from the entry assembly. It runs outside the start lock and depends on the list
		/// being synchronized.
		/// </summary>
		private static void CurrentDomain_AssemblyLoad(object sender, AssemblyLoadEventArgs args)
		{
			InnerSetIdMessage(args.LoadedAssembly, enabledDispatchMessage);
		}

		/// <summary>
		/// Always throws. Its signature matches SetIdMessageTypeHandler so it can serve as
		/// SetIdFunction until manual registration is authorized, and the exception text names the
		/// entry assembly when one is found.
		/// </summary>
		private static MessageTypeInfo UnAuthorizedManuallyRegisterMessage(string id, System.Type type, _IdMessageAttribute factory, bool enabledDispatchMessage)
		{
			Assembly entryAssembly = AssemblyUtils.GetEntryAssembly();

			if (entryAssembly != null)
			{
				throw new UnauthorizedRegistrationMessageException(id + "-->" + type.FullName + " in " + entryAssembly.FullName);
			}
			else
			{
				throw new UnauthorizedRegistrationMessageException(id + "-->" + type.FullName);
			}
		}

		/// <summary>
		/// The started flag is tested before the null argument, so an unstarted registry reports
		/// NotStarted even when the input is null.
		/// </summary>
		private static void CheckContext(object instance)
		{
			if (!init) throw new NotStartedRegisterMessageException();
			if (instance == null) throw new OxArgumentNullException("instance");
		}

		/// <summary>
		/// Scans one assembly in a fixed order. An assembly marked UnauthorizedRegistrationMessage
		/// is skipped entirely; otherwise explicit OxSetIdMessageAttribute entries are registered
		/// first, then every type is tried if the assembly opts in.
		/// </summary>
		private static void InnerSetIdMessage(Assembly assembly, bool DysMssEntryEsembly)
		{
			if (StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<UnauthorizedRegistrationMessageAttribute, Assembly>(assembly, true) != null)
			{
				return;
			}

			// Dispatching is on for this assembly only if both the caller's flag and the
			// assembly's own DispatcherMessageAttribute allow it. For example, an entry flag of
			// true with the assembly attribute set to false gives false, and an assembly without
			// the attribute keeps the caller's flag.
			bool DysMss = DysMssEntryEsembly && DispatcherMessageAttribute.DysMssAssembly(assembly);

			#region OxSetIdMessageAttribute
			OxSetIdMessageAttribute[] ids = StandardAttributeUtils.GetCustomAttributes<OxSetIdMessageAttribute, Assembly>(assembly);

			if (CollectionUtils.IsElementArray(ids))
			{
				foreach (OxSetIdMessageAttribute item in ids)
				{
					// A user message type named in an assembly-level attribute must be declared in
					// that same assembly, so one assembly cannot give ids to another assembly's
					// user types. A mismatch aborts the scan with an exception.
					if (InnerIsUserMessageType(item.TypeOfMessage))
					{
						if (!GetUnderlyingType(item.TypeOfMessage).Assembly.Equals(assembly))
						{
							// Evaluation risk Hacking level
							throw new UnauthorizedRegistrationMessageException("Security error : " + item.TypeOfMessage.FullName);
						}
					}

					// The attribute itself acts as the factory, so its HandlerMessage and
					// NullSupported settings go into the new entry.
					InnerSetIdMessage(item.Id, item.TypeOfMessage, item, DysMss);
				}
			}
			#endregion

			#region OxRegisterMessageAssemblyAttribute
			OxRegisterMessageAssemblyAttribute automatic = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxRegisterMessageAssemblyAttribute, Assembly>(assembly);
			if (automatic != null)
			{
				if (automatic.Automatic)
				{
					// Because throwError is false here, types without OxIdMessageAttribute, or
					// marked unauthorized, are skipped without an exception.
					Type[] types = assembly.GetTypes();
					foreach (Type item in types)
					{
						InnerSetIdMessage(item, false, DysMss);
					}
				}
			}
			#endregion
		}

		/// <summary>
		/// Registers a type under the id from its own OxIdMessageAttribute. It returns null when
		/// the type has no such attribute or is not an authorized message type. A type marked
		/// unauthorized throws when throwError is true and returns null otherwise.
		/// </summary>
		private static MessageTypeInfo InnerSetIdMessage(System.Type type, bool throwError, bool enabledDispatchMessage)
		{
			if (StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<UnauthorizedRegistrationMessageAttribute, System.Type>(type, true) != null)
			{
				if (throwError)
				{
					return UnAuthorizedManuallyRegisterMessage("Not defined", type, null, false);
				}
				return null;
			}

			OxIdMessageAttribute message = OxIdMessageAttribute.GetIdRule(type);

			if (message != null)
			{
				return InnerSetIdMessage(message.Id, type, message, enabledDispatchMessage);
			}
			return null;
		}

		/// <summary>
		/// Core registration, which returns null for a type that is not authorized. For user
		/// message types, the id and the underlying type must either both be new, or both lead to
		/// the same existing entry, which is then returned unchanged. For other types, an existing
		/// id is reused only if its entry is also the one found by type. Otherwise the factory
		/// builds a new entry, which is added.
		/// </summary>
		private static MessageTypeInfo InnerSetIdMessage(string id, System.Type type, _IdMessageAttribute factory, bool enabledDispatchMessage)
		{
			if (InnerIsAuthorizedMessageType(type))
			{
				Type underlyingType = GetUnderlyingType(type);

				MessageTypeInfo typeById = InnerGetType(id);

				if (InnerIsUserMessageType(underlyingType))
				{
					MessageTypeInfo typeByType = InnerGetType(underlyingType);

					if (typeByType != null || typeById != null)
					{
						if (typeByType != null && typeById != null)
						{
							if (typeById.Equals(typeByType))
							{
								return typeById;
							}
							else
							{
								throw new RegisterMessagesException("incoherent type and Id --> " + id + " : " + underlyingType.FullName);
							}
						}
						else
						{
							// A type already registered under another id gives
							// DuplicateIdMessageException; an id already held by another type
							// gives DuplicateTypeMessageException.
							if (typeByType != null)
							{
								throw new DuplicateIdMessageException(id + " : " + underlyingType.FullName);
							}
							else
							{
								if (typeById != null)
								{
									throw new DuplicateTypeMessageException(id + " : " + underlyingType.FullName);
								}
								else
								{
									throw new RegisterMessagesException("incoherent type and Id");
								}
							}
						}
					}
				}
				else
				{
					if (typeById != null)
					{
						// Example: id "A" is registered for type X, and "A" is now registered for
						// type Y. The lookup by Y finds another entry or null, which differs from
						// X's entry, so this throws.
						if (!typeById.Equals(InnerGetType(underlyingType)))
						{
							throw new RegisterMessagesException("incoherent type and Id --> " + id + " : " + underlyingType.FullName);
						}
						return typeById;
					}
				}

				// The identity stores the underlying type, so a nullable wrapper is registered
				// under its inner type.
				MessageTypeInfo result = factory.NewMessageTypeInfo(new OxIdentityMessage(id, underlyingType), enabledDispatchMessage);

				registerMessageTypeInfo.Add(result);

				return result;
			}
			return null;
		}

		#region Inner helper
		/// <summary>
		/// For a nullable wrapper, the id is read from the entry of its first generic argument,
		/// which must already be registered.
		/// </summary>
		private static string InnerGetUnderlyingId(Type typeOfMessage)
		{
			return InnerGetType(typeOfMessage.GetGenericArguments()[0]).Id;
		}
		#endregion

		/// <summary>
		/// Manual initialization Message (automatic call default context Application loader)
		/// </summary>
		static public void StartRecording()
		{
			// When no entry assembly is found, the steps guarded by null checks in the overload
			// are skipped.
			StartRecording(AssemblyUtils.GetEntryAssembly());
		}

		/// <summary>
		/// Manual initialization Message
		/// </summary>
		/// <param name="entryAssembly"></param>
		static public void StartRecording(Assembly entryAssembly)
		{
			// The lock and the init flag make start-up run once. Later calls return at once, even
			// when they pass a different entry assembly.
			lock (typeof(OxRegisterMessages))
			{
				if (init)
				{
					return;
				}
				else
				{
					init = true;
				}

				registerMessageTypeInfo = PRISATROSyncListHelper.SyncPRISATROList<MessageTypeInfo>(new PRISATROList<MessageTypeInfo>());

				//
				// Authorize to dynamic environnement assembly register messages
				//
				if (entryAssembly != null)
				{
					// Assemblies named by OxUsingMessageTypeAttribute on the entry assembly are
					// loaded before the scan so that it includes them. A load failure is wrapped
					// together with the entry assembly name and the requested assembly name.
					OxUsingMessageTypeAttribute[] using_messages = StandardAttributeUtils.GetCustomAttributes<OxUsingMessageTypeAttribute, Assembly>(entryAssembly, false);

					if (CollectionUtils.IsElementArray(using_messages))
					{
						for (int i = 0; i < using_messages.Length; i++)
						{
							try
							{
								AssemblyUtils.Load(using_messages[i].AssemblyName);
							}
							catch (Exception e)
							{
								throw new LoadUsingAssemblyMessageTypeException(entryAssembly.FullName + " : " + using_messages[i].AssemblyName, e);
							}
						}
					}
				}

				//
				// Register Event
				//
				AppDomain.CurrentDomain.AssemblyLoad += new AssemblyLoadEventHandler(CurrentDomain_AssemblyLoad);

				//
				// Security Process
				//
				Assembly[] assemblies = AssemblyUtils.GetAssemblies();

				// The entry assembly's DispatcherMessageAttribute sets the dispatch flag for all
				// later registrations, and each scanned assembly can only narrow it.
				enabledDispatchMessage = DispatcherMessageAttribute.DysMssAssembly(entryAssembly);

				// The AssemblyLoad handler is attached before the assembly snapshot is taken, so
				// an assembly loaded in between can be scanned twice. Registering the same id and
				// type again returns the existing entry instead of throwing.
				foreach (Assembly assembly in assemblies)
				{
					InnerSetIdMessage(assembly, enabledDispatchMessage);
				}

				//
				// Security access register Message
				//
				if (entryAssembly != null)
				{
					// Manual registration through SetIdMessage(string, Type) is opened only here,
					// after the scan. The shared factory's NullSupported is then taken from the
					// attribute, so manually registered entries follow it.
					OxManuallyRegisterMessageAttribute message_default = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxManuallyRegisterMessageAttribute, Assembly>(entryAssembly, false);

					if (message_default != null)
					{
						if (message_default.Authorize)
						{
							SetIdFunction = new SetIdMessageTypeHandler(InnerSetIdMessage);

							innerFactoryMessageTypeInfo.NullSupported = message_default.NullSupported;
						}
					}
				}
			}
		}

		/// <summary>
		/// Manual initialization Message (automatic call default context Application loader)
		/// </summary>
		/// <param name="appContext"></param>
		static public void StartRecording(IOxAppDomainContext appContext)
		{
			StartRecording(appContext.GetEntryAssembly());
		}


		/// <summary>
		/// Get message information
		/// </summary>
		/// <param name="message">Message</param>
		/// <returns></returns>
		static public IMessageTypeInfo GetMessageTypeInfo(object message)
		{
			System.Type type = null;

			MessageTypeInfo mti;
			// A message that carries its own id is looked up by that id with no type check. Any
			// other message must be a user message type and is looked up by its underlying type.
			if (message is _GetIdMessage)
			{
				mti = InnerGetType(((_GetIdMessage)message).Id);
			}
			else
			{
				type = GetUnderlyingType(message.GetType());
				if (!IsUserMessageType(type))
				{
					throw new NotUserMessageTypeException(type.FullName);
				}

				mti = InnerGetType(type);
			}

			if (mti == null)
			{
				// For id-carrying messages the type was not computed yet, so it is derived here
				// only for the exception text.
				type = type ?? GetUnderlyingType(message.GetType());
				throw new UnRegisteredMessageException(type.FullName);
			}

			return mti;
		}

		static public string GetId(Object message, bool throwError)
		{
			// An id-carrying message returns its id directly. With throwError the id must also be
			// registered, and a blank id throws OxArgumentException in that check.
			if (message is _GetIdMessage)
			{
				string result = ((_GetIdMessage)message).Id;

				if (throwError)
				{
					IsRegistered(result, true);
				}

				return result;
			}

			CheckContext(message);

			// throwError is passed on as autoRegister. True registers an unregistered type from
			// its OxIdMessageAttribute; false makes an unregistered type throw
			// UnRegisteredMessageException.
			return GetId(message.GetType(), throwError);
		}

		/// <summary>
		/// Handler Dispatch Message
		/// </summary>
		/// <param name="message"></param>
		/// <returns></returns>
		static public IResult DispatchMessage(object message)
		{
			System.Type type = null;

			MessageTypeInfo mti;
			// Same lookup as GetMessageTypeInfo; the result comes from the entry's own dispatch
			// call.
			if (message is _GetIdMessage)
			{
				mti = InnerGetType(((_GetIdMessage)message).Id);
			}
			else
			{
				type = GetUnderlyingType(message.GetType());

				if (!IsUserMessageType(type))
				{
					throw new NotUserMessageTypeException(type.FullName);
				}

				mti = InnerGetType(type);
			}

			if (mti != null)
			{
				return mti.DispatchMessage(message);
			}

			type = type ?? GetUnderlyingType(message.GetType());
			throw new UnRegisteredMessageException(type.FullName);
		}

		static public bool IsRegistered(object message, bool throwError)
		{
			CheckContext(message);

			System.Type type = null;

			bool result;
			if (message is _GetIdMessage)
			{
				result = InnerIsRegistered(((_GetIdMessage)message).Id);
			}
			else
			{
				type = GetUnderlyingType(message.GetType());

				if (!IsUserMessageType(type))
				{
					throw new NotUserMessageTypeException(type.FullName);
				}

				// A nullable wrapper type counts as registered without any lookup.
				if (IsNullableMessage(type))
				{
					return true;
				}

				result = InnerIsRegistered(type);
			}

			if (!result && throwError)
			{
				type = type ?? GetUnderlyingType(message.GetType());
				throw new UnRegisteredMessageException(type.FullName);
			}

			return result;
		}

		public static bool IsRegistered(object message)
		{
			CheckContext(message);

			// Goes through the Type overload, which has no branch for id-carrying messages.
			return IsRegistered(message.GetType());
		}

		/// <summary>
		/// Handler read message
		/// </summary>
		/// <typeparam name="T"></typeparam>
		/// <param name="message"></param>
		/// <returns></returns>
		static public T ReadMessage<T>(object message)
		{
			CheckContext(message);

			System.Type type = null;

			MessageTypeInfo mti;
			// Same lookup as GetMessageTypeInfo, after CheckContext; the entry performs the typed
			// read.
			if (message is _GetIdMessage)
			{
				mti = InnerGetType(((_GetIdMessage)message).Id);
			}
			else
			{
				type = GetUnderlyingType(message.GetType());

				if (!IsUserMessageType(type))
				{
					throw new NotUserMessageTypeException(type.FullName);
				}

				mti = InnerGetType(type);
			}

			if (mti != null)
			{
				return mti.ReadMessage<T>(message);
			}

			type = type ?? GetUnderlyingType(message.GetType());
			throw new UnRegisteredMessageException(type.FullName);
		}

		/// <summary>
		/// Get System.Type from nullable message
		/// </summary>
		/// <param name="typeOfMessage"></param>
		/// <returns></returns>
		static public System.Type GetUnderlyingType(System.Type typeOfMessage)
		{
			// Example: a generic type W<M> that matches a nullable-message entry, and no untyped
			// entry, yields M. An untyped match, or any other type, is returned unchanged.
			System.Type result;
			if (IsNullableMessage(typeOfMessage))
			{
				if (IsUntypedMessage(typeOfMessage))
				{
					return typeOfMessage;
				}
				else
				{
					result = typeOfMessage.GetGenericArguments()[0];
				}
			}
			else
			{
				result = typeOfMessage;
			}
			return result;
		}

		static public string GetId(Type type, bool autoRegister)
		{
			if (!IsUserMessageType(type))
			{
				throw new NotUserMessageTypeException(type.FullName);
			}

			// A nullable wrapper never holds an id of its own; it reports the id of the type it
			// wraps.
			if (IsNullableMessage(type))
			{
				return InnerGetUnderlyingId(type);
			}

			if (InnerIsRegistered(type))
			{
				return InnerGetIdentity(type).Id;
			}
			else
			{
				if (autoRegister)
				{
					return SetIdMessage(type);
				}

				throw new UnRegisteredMessageException(type.FullName);
			}
		}

		static public bool IsRegistered(Type typeOfMessage)
		{
			if (!IsUserMessageType(typeOfMessage))
			{
				throw new NotUserMessageTypeException(typeOfMessage.FullName);
			}

			if (IsNullableMessage(typeOfMessage))
			{
				return true;
			}

			return InnerIsRegistered(typeOfMessage);
		}

		static public bool IsRegistered(Type typeOfMessage, bool throwError)
		{
			if (IsRegistered(typeOfMessage))
			{
				return true;
			}

			if (throwError)
			{
				throw new UnRegisteredMessageException(typeOfMessage.FullName);
			}

			return false;
		}

		/// <summary>
		/// Is dispatcher defined User Message Type
		/// </summary>
		/// <param name="type"></param>
		/// <returns></returns>
		static public bool DispatcherDefined(Type type)
		{
			// Throws instead of returning false when the underlying type is not registered.
			if (!IsUserMessageType(type))
			{
				throw new NotUserMessageTypeException(type.FullName);
			}

			Type underlyingType = GetUnderlyingType(type);

			MessageTypeInfo mti = InnerGetType(underlyingType);

			if (mti != null)
			{
				return mti.DispatcherDefined;
			}

			throw new UnRegisteredMessageException(underlyingType.FullName);
		}

		/// <summary>
		/// Manually register Message
		/// </summary>
		/// <param name="id"></param>
		/// <param name="type"></param>
		static public void SetIdMessage(string id, Type type)
		{
			// CheckContext also rejects a null type, and IsUserMessageType with throwError true
			// throws for any type that is not a user message type.
			CheckContext(type);

			IsUserMessageType(type, true);

			if (STRUtils.IsNullOrWhiteSpace(id))
			{
				throw new OxArgumentException("id not defined");
			}

			// Wrappers share their inner type's id, so they cannot be given one here. The call
			// that follows goes through SetIdFunction, so it throws unless the entry assembly
			// authorized manual registration. It uses the shared id-less factory, so the new
			// entries carry no handler type.
			if (IsNullableMessage(type))
			{
				ThrowInvalideTypeMessage(id, type);
			}

			//
			// Manuall Register
			//
			SetIdFunction(id, type, innerFactoryMessageTypeInfo, enabledDispatchMessage);
		}

		/// <summary>
		/// Manually register Message
		/// </summary>
		/// <param name="type"></param>
		/// <returns></returns>
		static public string SetIdMessage(Type type)
		{
			// Does not go through SetIdFunction, so it works without manual authorization, but the
			// type needs an OxIdMessageAttribute.
			IsUserMessageType(type, true);

			if (IsNullableMessage(type))
			{
				throw new OxArgumentException("Invalid Type : " + type.FullName);
			}

			lock (typeof(OxRegisterMessages))
			{
				//
				// Manuall Register
				//
				MessageTypeInfo Id = InnerSetIdMessage(type, true, enabledDispatchMessage);

				if (Id == null)
				{
					throw new NotMessageTypeException(type.FullName);
				}

				return Id.Id;
			}
		}

		static public IMessageTypeInfo GetMessageTypeInfo(String id)
		{
			// Here the id is validated before the started check, so a blank id throws
			// OxArgumentException even before StartRecording.
			if (STRUtils.IsNullOrWhiteSpace(id))
			{
				throw new OxArgumentException("id not defined");
			}

			CheckContext(id);

			MessageTypeInfo mti = InnerGetType(id);

			if (mti == null)
			{
				throw new UnRegisteredMessageException(id);
			}

			return mti;
		}

		static public bool IsRegistered(string id, bool throwError)
		{
			if (STRUtils.IsNullOrWhiteSpace(id))
			{
				throw new OxArgumentException("id not defined");
			}

			CheckContext(id);

			if (InnerIsRegistered(id))
			{
				return true;
			}

			if (throwError)
			{
				throw new UnRegisteredMessageException(id);
			}

			return false;
		}

		static public bool IsRegisterd(string id)
		{
			return IsRegistered(id, false);
		}

		internal static void ThrowInvalideTypeMessage(string IdMessage, Type type)
		{
			throw new InvalideTypeMessageException(IdMessage + @":" + type.FullName);
		}

		#region Bue
		private static Type[] GetUserMessageTypeAuthorized()
		{
			// Each single-attribute reader returns the Types list passed to that attribute on this
			// class's own assembly.
			return StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<_UserMessageTypeAuthorizedAttribute, Assembly>(typeof(OxRegisterMessages).Assembly, false).Types;
		}

		private static Type[] GetNullableTypeMessageAuthorized()
		{
			return StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<_NullableTypeMessageAuthorizedAttribute, Assembly>(typeof(OxRegisterMessages).Assembly, false).Types;
		}

		private static Type[] GetUntypedMessage()
		{
			return StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<_UntypedMessageAttribute, Assembly>(typeof(OxRegisterMessages).Assembly, false).Types;
		}

		private static Type[] Get_ValueTypeAuthorized()
		{
			return StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<_VMessagesTypeAuthorizedAttribute, Assembly>(typeof(OxRegisterMessages).Assembly, false).Types;
		}

		private static Type[] GetTypeOfSystemMessage()
		{
			// System-message types come from one attribute per type, since that attribute allows
			// several uses, and one array slot is filled per attribute found.
			_TypeOfSystemMessageAttribute[] types = StandardAttributeUtils.GetCustomAttributes<_TypeOfSystemMessageAttribute, Assembly>(typeof(OxRegisterMessages).Assembly, false);

			Type[] result = new System.Type[types.Length];

			for (int i = 0; i < types.Length; i++)
			{
				result[i] = types[i].TypeOfSystemMessage;
			}

			return result;
		}

		private static Type[] GetMessageTypeAuthorized()
		{
			return StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<_IMessagesTypeAuthorizedAttribute, Assembly>(typeof(OxRegisterMessages).Assembly, false).Types;
		}
		#endregion

		#region Bbb
		/// <summary>
		/// Matches the underlying type, so a nullable wrapper counts as a user message type when
		/// its inner type does. It reaches CheckContext through GetUnderlyingType.
		/// </summary>
		private static bool InnerIsUserMessageType(Type type)
		{
			System.Type underlyingType = GetUnderlyingType(type);

			foreach (Type item in _UserMessageTypeAuthorized)
			{
				if (ClassUtils.ClassIs(item, underlyingType))
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Does not call CheckContext, so it can run before StartRecording, as it does from the
		/// OxSetIdMessageAttribute constructor. The message-type list is tried first, then the
		/// value-type list.
		/// </summary>
		internal static bool InnerIsAuthorizedMessageType(Type type)
		{
			foreach (Type item in _MessageTypeAuthorized)
			{
				if (ClassUtils.CheckInterface(type, item, false))
				{
					return true;
				}
			}

			foreach (Type item in _ValueTypeAuthorized)
			{
				if (ClassUtils.ClassIs(item, type))
				{
					return true;
				}
			}

			return false;
		}

		static public bool IsUntypedMessage(Type type)
		{
			CheckContext(type);

			foreach (Type item in _UntypedMessage)
			{
				if (ClassUtils.CheckInterface(type, item, false))
				{
					return true;
				}
			}
			return false;
		}

		static public bool IsMessageSystem(Type type)
		{
			CheckContext(type);

			foreach (Type item in _TypeOfSystemMessage)
			{
				if (ClassUtils.CheckInterface(type, item, false))
				{
					return true;
				}
			}
			return false;
		}

		static public bool IsUserMessageType(Type type)
		{
			CheckContext(type);

			return InnerIsUserMessageType(type);
		}

		static public bool IsUserMessageType(Type type, bool throwError)
		{
			CheckContext(type);

			bool authorized = IsUserMessageType(type);

			if (!authorized && throwError)
			{
				ThrowInvalideTypeMessage("Not User Message Type ", type);
			}

			return authorized;
		}

		static public bool IsAuthorizedMessageType(Type type)
		{
			CheckContext(type);

			return InnerIsAuthorizedMessageType(type);
		}

		static public bool IsNullableMessage(Type type)
		{
			CheckContext(type);

			foreach (Type item in _NullableTypeMessageAuthorized)
			{
				if (ClassUtils.CheckInterface(type, item, false))
				{
					return true;
				}
			}
			return false;
		}
		#endregion
	}

	/// <summary>
	/// Assembly switch deciding whether new entries are created with dispatching enabled. An
	/// assembly without it counts as enabled, through the default value of true.
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
	public sealed class DispatcherMessageAttribute : OxBaseAttribute
	{
		#region Fields
		private bool activate;
		#endregion

		#region Inner helper
		static private DispatcherMessageAttribute defaultValue = new DispatcherMessageAttribute(true);

		internal static bool DysMssAssembly(Assembly assembly)
		{
			DispatcherMessageAttribute dms = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<DispatcherMessageAttribute, Assembly>(assembly, false);

			return dms == null ? DispatcherMessageAttribute.defaultValue.Activate : dms.Activate;
		}
		#endregion
		/// <summary>
		/// default
		/// </summary>
		static public DispatcherMessageAttribute Default
		{
			get
			{
				return defaultValue;
			}
		}

		public bool Activate
		{
			get
			{
				return activate;
			}
		}

		public DispatcherMessageAttribute(bool activate)
		{
			this.activate = activate;
		}
	}

	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
	public sealed class OxManuallyRegisterMessageAttribute : OxBaseAttribute
	{
		#region Fields
		/// <summary>
		/// NullSupported defaults to true. StartRecording copies it into the shared manual factory
		/// only when Authorize is true.
		/// </summary>
		private bool nullSupported = true;
		private bool authorize;
		#endregion

		public bool NullSupported
		{
			get
			{
				return nullSupported;
			}
			set
			{
				nullSupported = value;
			}
		}

		public bool Authorize
		{
			get
			{
				return authorize;
			}
		}

		public OxManuallyRegisterMessageAttribute(bool authorize)
		{
			this.authorize = authorize;
		}
	}

	/// <summary>
	/// Id message rule
	/// </summary>
	[AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum, Inherited = false, AllowMultiple = false)]
	public sealed class OxIdMessageAttribute : _IdMessageAttribute
	{
		#region Inner
		/// <summary>
		/// Inherited is false on this attribute, so a type gets no id from a base class attribute
		/// and has to declare its own.
		/// </summary>
		internal static OxIdMessageAttribute GetIdRule(Type type)
		{
			return StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxIdMessageAttribute, Type>(type);
		}

		internal static string GetId(Type type)
		{
			OxIdMessageAttribute idRule = GetIdRule(type);

			if (idRule != null)
			{
				return idRule.Id;
			}
			return null;
		}
		#endregion

		/// <summary>
		/// Generic constructor
		/// </summary>
		/// <param name="id"></param>
		public OxIdMessageAttribute(String id)
			: base(id)
		{
		}
	}

	/// <summary>
	/// Assembly Manual strategy application register Message
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, Inherited = false, AllowMultiple = false)]
	public sealed class OxRegisterMessageAssemblyAttribute : OxBaseAttribute
	{
		#region Fields
		private bool automatic;
		#endregion

		public bool Automatic
		{
			get
			{
				return automatic;
			}
		}

		/// <summary>
		/// True makes the assembly scan try every type of the assembly.
		/// </summary>
		public OxRegisterMessageAssemblyAttribute(bool automatic)
		{
			this.automatic = automatic;
		}
	}

	/// <summary>
	/// Allows set Id to message manually for an assembly
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, Inherited = false, AllowMultiple = true)]
	public sealed class OxSetIdMessageAttribute : _IdMessageAttribute
	{
		#region Fields
		private readonly Type typeOfMessage;
		#endregion

		/// <summary>
		/// The registered typeOfMessage
		/// </summary>
		public Type TypeOfMessage
		{
			get
			{
				return typeOfMessage;
			}
		}

		/// <summary>
		/// Default constructor.
		/// </summary>
		/// <param name="id">String identifier messages (must be unique)</param>
		/// <param name="typeOfMessage">Type messages</param>
		public OxSetIdMessageAttribute(string id, Type typeOfMessage)
			: base(id)
		{
			// These checks run when reflection builds the attribute, which happens while
			// assemblies are scanned, so a bad entry throws at that point.
			if (typeOfMessage == null)
			{
				throw new OxArgumentNullException("typeOfMessage");
			}

			if (!OxRegisterMessages.InnerIsAuthorizedMessageType(typeOfMessage))
			{
				OxRegisterMessages.ThrowInvalideTypeMessage(id, typeOfMessage);
			}

			this.typeOfMessage = typeOfMessage;
		}
	}

	/// <summary>
	/// List de classe de gestion et autorisé saut nullable
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = false)]
	internal sealed class _NullableTypeMessageAuthorizedAttribute : OxBaseAttribute
	{
		private readonly Type[] types;

		public Type[] Types
		{
			get
			{
				return types;
			}
		}

		/// <summary>
		/// The params list is kept as given; the registry reads it once in its static constructor.
		/// </summary>
		public _NullableTypeMessageAuthorizedAttribute(params Type[] args)
		{
			types = args;
		}
	}

	/// <summary>
	/// List de classe de gestion UntypedMessage
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = false)]
	internal sealed class _UntypedMessageAttribute : OxBaseAttribute
	{
		private readonly Type[] types;

		public Type[] Types
		{
			get
			{
				return types;
			}
		}

		public _UntypedMessageAttribute(params Type[] args)
		{
			types = args;
		}
	}

	/// <summary>
	/// List de classe de gestion message user type
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = false)]
	internal sealed class _UserMessageTypeAuthorizedAttribute : OxBaseAttribute
	{
		private readonly Type[] types;

		public Type[] Types
		{
			get
			{
				return types;
			}
		}

		public _UserMessageTypeAuthorizedAttribute(params Type[] args)
		{
			types = args;
		}
	}

	/// <summary>
	/// Base for id-bearing attributes. Its factory method turns the attribute's handler type and
	/// NullSupported setting into a MessageTypeInfo.
	/// </summary>
	public abstract class _IdMessageAttribute : OxBaseAttribute
	{
		#region Fields
		private bool nullSupported;
		private System.Type handlerMessage;
		private readonly string id;
		#endregion

		#region Helper
		/// <summary>
		/// Builds the entry with this attribute's handler type and the given dispatch flag, then
		/// copies NullSupported into it.
		/// </summary>
		internal MessageTypeInfo NewMessageTypeInfo(OxIdentityMessage identity, bool enabledDispatchMessage)
		{
			return new MessageTypeInfo(identity, this.handlerMessage, enabledDispatchMessage) { NullSupported = nullSupported };
		}
		#endregion

		public string Id
		{
			get
			{
				return this.id;
			}
		}

		/// <summary>
		/// System.Type Message Handler
		/// </summary>
		public System.Type HandlerMessage
		{
			get
			{
				return this.handlerMessage;
			}
			// Setting null skips validation; any other handler type must pass
			// MessageTypeInfo.CheckHandler.
			set
			{
				this.handlerMessage = value;

				if (this.handlerMessage != null)
				{
					MessageTypeInfo.CheckHandler(this.handlerMessage);
				}
			}
		}

		public bool NullSupported
		{
			get
			{
				return nullSupported;
			}
			set
			{
				nullSupported = value;
			}
		}

		/// <summary>
		/// Leaves id null and NullSupported false; InnerFactoryMessageTypeInfo is built through it,
		/// and StartRecording may later set NullSupported.
		/// </summary>
		internal _IdMessageAttribute()
		{
		}

		/// <summary>
		/// Generic constructor
		/// </summary>
		/// <param name="id"></param>
		protected _IdMessageAttribute(String id)
		{
			// The public constructor requires a non-blank id and turns NullSupported on by
			// default.
			if (STRUtils.IsNullOrWhiteSpace(id))
			{
				throw new OxArgumentException("id not defined");
			}
			this.nullSupported = true;
			this.id = id;
		}
	}

	/// <summary>
	/// List de classe de gestion message
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = false)]
	internal sealed class _IMessagesTypeAuthorizedAttribute : OxBaseAttribute
	{
		private readonly Type[] types;

		public Type[] Types
		{
			get
			{
				return types;
			}
		}

		public _IMessagesTypeAuthorizedAttribute(params Type[] args)
		{
			types = args;
		}
	}

	/// <summary>
	/// Assembly security : (MessageBase or IMessage) extensibility
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true, Inherited = false)]
	internal sealed class _TypeOfSystemMessageAttribute : OxBaseAttribute
	{
		private readonly Type _TypeOfSystemMessage;

		public Type TypeOfSystemMessage
		{
			get
			{
				return _TypeOfSystemMessage;
			}
		}

		/// <summary>
		/// One system-message type per attribute; GetTypeOfSystemMessage gathers all of them into
		/// an array.
		/// </summary>
		public _TypeOfSystemMessageAttribute(System.Type typeOfSystemMessage)
		{
			this._TypeOfSystemMessage = typeOfSystemMessage;
		}
	}

	/// <summary>
	/// List de classe de gestion Value Message
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = false)]
	internal sealed class _VMessagesTypeAuthorizedAttribute : OxBaseAttribute
	{
		private readonly Type[] types;

		public Type[] Types
		{
			get
			{
				return types;
			}
		}

		/// <summary>
		/// The params list is kept as given; value types matching an entry count as authorized
		/// message types.
		/// </summary>
		public _VMessagesTypeAuthorizedAttribute(params Type[] args)
		{
			types = args;
		}
	}
}
