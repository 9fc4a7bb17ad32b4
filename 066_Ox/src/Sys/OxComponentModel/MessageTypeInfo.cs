/*
 * Holds the registration record for one message identity: it pairs an OxIdentityMessage with an
 * optional handler type, and the constructor chooses which routine the DispatchMessage delegate
 * calls. When dispatch is enabled and a handler type is given, the constructor creates the handler
 * by reflection and DispatchMessage runs InnerDispatchMessage. That method checks the message
 * against the identity before handing it to the handler. Otherwise every dispatch throws.
 * ReadMessage applies similar checks and unwraps _IOxMessage wrappers. Equality, hash code and
 * text all come from the identity, and explicit disposal of either the record or its identity
 * throws.
 */
using System;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// Represents a message info of the register message module.
	/// </summary>
	[NoRegisterType, UnauthorizedRegistrationMessage]
	[Serializable]
	internal sealed class MessageTypeInfo : OxObject, IMessageTypeInfo
	{
		private readonly OxIdentityMessage identityMessage;
		private bool nullSupported, isUntypedMessage;
		private IOxHandlerMessage handler;
		private Type _HandlerTypeof;
		private ITCGEventTypeSenderHandle<IResult, object> _DispatchMessage;
		private Type underlyingMessageType;
		private bool _IsUserMessageType;
		/// <summary>
		/// Throws OxInvalidCastException when the given type fails the ClassUtils.CheckInterface
		/// test against IOxHandlerMessage.
		/// </summary>
		internal static void CheckHandler(Type typeOfHandler)
		{
			if (!ClassUtils.CheckInterface(typeOfHandler, _TypeOfIOxHandlerMessage, false))
				throw new OxInvalidCastException(String.Concat(typeOfHandler.GetType().FullName, " : handler not implemented : ",
					_TypeOfIOxHandlerMessage.FullName));
		}

		private static Type _TypeOfIOxHandlerMessage = typeof(IOxHandlerMessage);

		/// <summary>
		/// Subscribed in the constructor, so an identity used by this record throws whenever it
		/// raises ExpliciteDisposed.
		/// </summary>
		private void identityMessage_ExpliciteDisposed(object sender, EventArgs e)
		{
			throw new OxTechnicalException("OxIdentityMessage : ExpliciteDispose not authorized");
		}

		/// <summary>
		/// Always throws, but the finally block still runs the base disposal before the exception
		/// propagates.
		/// </summary>
		protected override void ExpliciteDispose()
		{
			try
			{
				throw new OxTechnicalException("MessageTypeInfo : ExpliciteDispose not authorized");
			}
			finally
			{
				base.ExpliciteDispose();
			}

		}

		/// <summary>
		/// Bound to _DispatchMessage when dispatch is disabled or no handler type was given, so
		/// every dispatch throws and names the id and message type.
		/// </summary>
		private IResult InnerUnhautrizedDispatchMessage(object data)
		{
			throw new DispatchMessageException(String.Concat(identityMessage.Id, " --> ", identityMessage.TypeOfMessage.FullName));
		}

		/// <summary>
		/// Checks run in this order: non-null, authorized runtime type, then underlying type
		/// compatible with either the stored underlying type or the declared type. The message
		/// itself goes to the handler as received; it is not unwrapped.
		/// </summary>
		private IResult InnerDispatchMessage(object message)
		{
			if (message == null)
				throw new OxArgumentNullException("message");

			if (!OxRegisterMessages.IsAuthorizedMessageType(message.GetType()))
				throw new InvalideTypeMessageException(message.GetType().FullName);

			Type ttT = OxRegisterMessages.GetUnderlyingType(message.GetType());

			if (!ClassUtils.ClassIs(ttT, underlyingMessageType) && !ClassUtils.ClassIs(ttT, identityMessage.TypeOfMessage))
				throw new InvalideTypeMessageException(String.Format("{0} != {1}({2})",
					message.GetType().FullName, identityMessage.TypeOfMessage.FullName, identityMessage.Id));

			// The else belongs to the inner if, so both checks are skipped for untyped messages.
			// An empty wrapper is rejected unless nullSupported is set. A message that is not a
			// wrapper must be a user message type.
			if (!isUntypedMessage)
				if (message is _IOxMessage)
				{
					_IOxMessage __msg = (_IOxMessage)message;

					if (!nullSupported && !__msg.HasValue)
						throw new RegisterMessagesException(String.Format("NullableMessage not authorized : {0}-->{1}",
							identityMessage.Id, identityMessage.TypeOfMessage.FullName));
				}
				else if (!OxRegisterMessages.IsUserMessageType(ttT))
					throw new NotUserMessageTypeException(String.Concat(ttT.FullName, " : ", message.ToString()));


			return handler.Dispatch(message);
		}

		public Type UnderlyingMessageType
		{
			get { return underlyingMessageType; }
		}

		public bool DispatcherDefined
		{
			get { return _HandlerTypeof != null; }
		}

		public bool IsUserMessageType
		{
			get { return _IsUserMessageType; }
		}

		public bool IsUntypedMessage
		{
			get { return isUntypedMessage; }
		}

		/// <summary>
		/// The compatibility check tests typeof(T), not the message's runtime type, and the untyped
		/// test uses the message's type rather than the stored flag. Wrappers are unwrapped before
		/// the cast, so T names the wrapped value's type. For example, an OxMessage&lt;int&gt;
		/// holding 5 read with ReadMessage&lt;int&gt; returns 5.
		/// </summary>
		public T ReadMessage<T>(object message)
		{
			if (message == null)
				throw new OxArgumentNullException("message");

			Type typeOfMessage = message.GetType();
			Type typeOfT = typeof(T);

			if (!OxRegisterMessages.IsAuthorizedMessageType(typeOfMessage))
				throw new InvalideTypeMessageException(typeOfMessage.FullName);

			if (!ClassUtils.ClassIs(typeOfT, underlyingMessageType) && !ClassUtils.ClassIs(typeOfT, identityMessage.TypeOfMessage))
				throw new InvalideTypeMessageException(typeOfT.FullName + " != " + identityMessage.TypeOfMessage.FullName + "(" + identityMessage.Id + ")");

			object retMessage = message;

			if (!OxRegisterMessages.IsUntypedMessage(typeOfMessage))
				if (message is _IOxMessage)
				{
					_IOxMessage __msg = (_IOxMessage)message;

					if (!nullSupported && !__msg.HasValue)
						throw new RegisterMessagesException(String.Format("NullableMessage not authorized : {0}-->{1}",
							identityMessage.Id, identityMessage.TypeOfMessage.FullName));

					retMessage = __msg.GetValueOrDefault();
				}
				else if (!OxRegisterMessages.IsUserMessageType(typeOfMessage))
					throw new NotUserMessageTypeException(String.Concat(typeOfMessage.FullName, " : ", message.ToString()));

			return (T)retMessage;
		}

		/// <summary>
		/// Invokes whichever routine the constructor bound; the binding never changes afterwards.
		/// </summary>
		public IResult DispatchMessage(object data)
		{
			return _DispatchMessage(data);
		}

		public Type HandlerTypeof
		{
			get { return _HandlerTypeof; }
		}

		public OxIdentityMessage Identity
		{
			get { return identityMessage; }
		}

		public string Id
		{
			get { return identityMessage.Id; }
		}
		
		public Type Type
		{
			get { return identityMessage.TypeOfMessage; }
		}

		public bool NullSupported
		{
			get { return nullSupported; }
			// The value is stored before the check, so the field already holds false when the
			// exception for an untyped message is thrown.
			internal set
			{
				nullSupported = value;

				if (isUntypedMessage && !nullSupported)
					throw new RegisterMessagesException(String.Concat("Invalid rules : NullSupported = True for ", identityMessage.Id, " --> ", identityMessage.TypeOfMessage.FullName));
			}
		}

		internal IOxHandlerMessage Handler
		{
			get { return handler; }
		}

		/// <summary>
		/// The identity's type sets the untyped and user-type flags, and nullSupported starts equal
		/// to the user-type flag. The handler is created only when both conditions hold. As a
		/// result, DispatcherDefined can be true while Handler is null.
		/// </summary>
		internal MessageTypeInfo(OxIdentityMessage identity, Type handlerTypeof, bool enabledDispatchMessage)
		{
			identityMessage = identity;
			identityMessage.ExpliciteDisposed += new EventHandler(identityMessage_ExpliciteDisposed);
			_HandlerTypeof = handlerTypeof;
			underlyingMessageType = OxRegisterMessages.GetUnderlyingType(identity.TypeOfMessage);
			isUntypedMessage = OxRegisterMessages.IsUntypedMessage(identity.TypeOfMessage);
			_IsUserMessageType = OxRegisterMessages.IsUserMessageType(identityMessage.TypeOfMessage);
			nullSupported = _IsUserMessageType;

			if (enabledDispatchMessage && _HandlerTypeof != null)
			{
				handler = (IOxHandlerMessage)TypeUtils.CreateInstanceWithReflectionPermission(_HandlerTypeof);
				_DispatchMessage = new ITCGEventTypeSenderHandle<IResult, object>(InnerDispatchMessage);
			}
			else
				_DispatchMessage = new ITCGEventTypeSenderHandle<IResult, object>(InnerUnhautrizedDispatchMessage);
		}

		#region Egalité
		/// <summary>
		/// A non-MessageTypeInfo argument is passed straight to the identity's Equals, so a record
		/// can equal an object its identity accepts; GetHashCode stays consistent by also using the
		/// identity.
		/// </summary>
		public sealed override bool Equals(object obj)
		{
			if (obj is MessageTypeInfo)
				return identityMessage.Equals(((MessageTypeInfo)obj).identityMessage);

			return identityMessage.Equals(obj);
		}
		#endregion 

		public sealed override int GetHashCode()
		{
			return identityMessage.GetHashCode();
		}

		public sealed override string ToString()
		{
			return identityMessage.ToString();
		}

		#region IMessageTypeInfo Membres

		IOxIdentityMessage IMessageTypeInfo.Identity
		{
			get { return identityMessage; }
		}

		#endregion

		#region IMessageTypeInfo Membres


		/// <summary>
		/// Tests IOxMessage, not the _IOxMessage interface that the dispatch checks use.
		/// </summary>
		public bool IsOxMessage(object message)
		{
			return message is IOxMessage;
		}


		/// <summary>
		/// Cast OneMessage into IOxMessage. 
		/// </summary>
		/// <param name="message">message to cast.</param>
		public IOxMessage Cast(object message)
		{
			// A plain cast: a non-null object that does not implement IOxMessage throws
			// InvalidCastException, and null is returned as null.
			return (IOxMessage)message;
		}

		public IOxMessage<T> Cast<T>(object message)
		{
			return (IOxMessage<T>)message;
		}
		#endregion
	}
}
