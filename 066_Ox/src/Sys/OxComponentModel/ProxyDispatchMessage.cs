using System;
using System.Reflection;
using System.ComponentModel;

using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;

using Ox.Framework.Sys;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.Utils;

using Ox.Sys.OxComponentModel;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// <code>ProxyDispatchMessage</code> defines a component that builds messages
	/// and dispatches them to overridable handlers.
	/// </summary>
	[Serializable]
	[ToolboxItem(false)]
	public class ProxyDispatchMessage : PRISATROComponent, IOxProxyDispatchMessage
	{
		#region Constructor
		/// <summary>
		/// The container may be null; the parameterless constructor passes null. Dispatching starts
		/// enabled, so CanDispathMessage depends only on the dispatcher flag until Enable is
		/// cleared.
		/// </summary>
		public ProxyDispatchMessage(IContainer container)
			: base(container)
		{
			Enable = true;
		}

		public ProxyDispatchMessage()
			: this(null)
		{
		}

		#endregion
		#region Virtual methods
		/// <summary>
		/// Subclasses override the overload their caller uses; any overload left alone throws, and
		/// DispatchMessage rewraps that as an override-handler exception naming the concrete type.
		/// </summary>
		protected virtual IResult DoDispatchMessage(object message)
		{
			throw new OxNotImplementedException();
		}
		protected virtual IResult DoDispatchMessage(IMessageTypeInfo messageTypeInfo,
			object message)
		{
			throw new OxNotImplementedException();
		}
		protected virtual IResult DoDispatchMessage(string id,
			object message)
		{
			throw new OxNotImplementedException();
		}
		#endregion
		#region IOxProxyDispatchMessage Members
		/// <summary>
		/// Occurs when a message has been dispatched
		/// </summary>
		public event DispatchMessageHandler OnDispatchMessage;

		/// <summary>
		/// Get or Set enable dispatch messages
		/// </summary>
		/// <value>True if enable dispatch messages</value>
		public bool Enable { get; set; }

		/// <summary>
		/// The handler is read once into a parameter, so a subscriber leaving between the null
		/// check and the call cannot cause a null call.
		/// </summary>
		private void DoEvent(DispatchMessageHandler dmH, IResult result)
		{
			if (dmH != null)
			{
				dmH(this, result);
			}
		}

		/// <summary>
		/// Build message controle by exception <see cref="OxTechnicalException"/>
		/// for id
		/// </summary>
		/// <param name="id">Identity message</param>
		/// <param name="data">Data message</param>
		/// <returns>Message</returns>
		public object BuildMessage(string id, object data)
		{
			// The identity is resolved through the message registry before building; an unknown id
			// fails there, not here.
			return BuildMessage(OxRegisterMessages.GetMessageTypeInfo(id), data);
		}

		/// <summary>
		/// Determine if the specified message can process
		/// </summary>
		/// <param name="message">Object message</param>
		/// <returns>True if the message can process</returns>
		public virtual bool CanDispathMessage(object message)
		{
			// In design mode nothing is dispatchable, so designer-hosted instances never reach the
			// registry lookup.
			if (DesignMode)
			{
				return false;
			}
			return CanDispathMessage(OxRegisterMessages.GetMessageTypeInfo(message));
		}

		/// <summary>
		/// Determine if the specified message identity can process
		/// </summary>
		/// <param name="id">Identity message</param>
		/// <returns>True if the message can process</returns>
		public virtual bool CanDispathMessage(string id)
		{
			if (DesignMode)
			{
				return false;
			}
			return CanDispathMessage(OxRegisterMessages.GetMessageTypeInfo(id));
		}

		/// <summary>
		/// Determine if the specified message identity can process
		/// </summary>
		/// <param name="messageTypeInfo">Informations message</param>
		/// <returns>True if the message can process</returns>
		public virtual bool CanDispathMessage(IMessageTypeInfo messageTypeInfo)
		{
			if (DesignMode)
			{
				return false;
			}
			// Both must hold: dispatch switched on here, and a dispatcher declared for the message
			// type. A null messageTypeInfo throws here.
			return (Enable && messageTypeInfo.DispatcherDefined);
		}

		/// <summary>
		/// Dispatch message in class
		/// </summary>
		/// <param name="message">Object message</param>
		/// <returns>Result</returns>
		public IResult DispatchMessage(object message)
		{
			if (DesignMode)
			{
				return null;
			}
			// The event fires only after a successful handler call; any failure, including from
			// event subscribers, surfaces as OxOverrideMethodAppDomainHandlerException carrying
			// the innermost exception found by OxErrorHelper.
			try
			{
				IResult result = DoDispatchMessage(message);
				DoEvent(OnDispatchMessage, result);
				return result;
			}
			catch (Exception ex)
			{
				throw new OxOverrideMethodAppDomainHandlerException(GetType().FullName,
					OxErrorHelper.FindInnerException(ex));
			}
		}

		/// <summary>
		/// Dispatch message in class
		/// </summary>
		/// <param name="messageTypeInfo">Informations message</param>
		/// <param name="message">Object message</param>
		/// <returns>Result</returns>
		public IResult DispatchMessage(IMessageTypeInfo messageTypeInfo,
			object message)
		{
			if (DesignMode)
			{
				return null;
			}
			try
			{
				IResult result = DoDispatchMessage(messageTypeInfo, message);
				DoEvent(OnDispatchMessage, result);
				return result;
			}
			catch (Exception ex)
			{
				throw new OxOverrideMethodAppDomainHandlerException(GetType().FullName,
					OxErrorHelper.FindInnerException(ex));
			}
		}

		/// <summary>
		/// Dispatch message in class
		/// </summary>
		/// <param name="message">Object message</param>
		/// <returns>Result</returns>
		public IResult DispatchMessage(string id,
			object message)
		{
			if (DesignMode)
			{
				return null;
			}
			try
			{
				IResult result = DoDispatchMessage(id, message);
				DoEvent(OnDispatchMessage, result);
				return result;
			}
			catch (Exception ex)
			{
				throw new OxOverrideMethodAppDomainHandlerException(GetType().FullName,
					OxErrorHelper.FindInnerException(ex));
			}
		}

		/// <summary>
		/// Open generic definition, closed per message type in BuildMessage, e.g.
		/// OxMessage&lt;int&gt; when the underlying type is int.
		/// </summary>
		private static readonly Type _TypeOfMessage = typeof(OxMessage<>);

		/// <summary>
		/// Build message controle by exception <see cref="OxTechnicalException"/>
		/// for l_MessageTypeInfo
		/// </summary>
		/// <param name="l_Data">Data message</param>
		/// <returns>Message</returns>
		public object BuildMessage(IMessageTypeInfo l_MessageTypeInfo,
			object l_Data)
		{
			if (DesignMode)
			{
				return null;
			}

			object message = null;

			// MessageTypeInfo with dispatcher
			if (l_MessageTypeInfo.DispatcherDefined)
			{
				// Only string input is converted; any other non-null data is passed to the message
				// constructor as is, even if its type differs from the underlying type.
				if (l_Data != null)
				{
					// Convert type if necessary
					Type l_SourceTypeMessage = l_Data.GetType();

					// A string aimed at a string message needs no conversion. Types implementing
					// IConvertible go through ReflexionUtils.Converter; others fall back to their
					// TypeDescriptor converter.
					if (l_SourceTypeMessage.Equals(typeof(string)) &&
						(!l_SourceTypeMessage.Equals(l_MessageTypeInfo.UnderlyingMessageType)))
					{
						if (ClassUtils.CheckInterface(l_MessageTypeInfo.UnderlyingMessageType,
								typeof(IConvertible), false))
						{
							// Call IConvertible
							l_Data = ReflexionUtils.Converter(l_Data,
								l_MessageTypeInfo.UnderlyingMessageType);
						}
						else
						{
							// Call the converter by class [TypeConverterAttribute]
							TypeConverter l_TypeConverter =
								TypeDescriptor.GetConverter(l_MessageTypeInfo.UnderlyingMessageType);

							if (l_TypeConverter != null)
							{
								if (l_TypeConverter.CanConvertFrom(l_SourceTypeMessage))
								{
									l_Data = l_TypeConverter.ConvertFrom(l_Data);
								}
								else
								{
									throw new OxTechnicalException("CanConvert false (String to ...): " +
										l_MessageTypeInfo.Identity.Id + "-->" +
										l_MessageTypeInfo.Identity.TypeOfMessage.FullName);
								}
							}
							else
							{
								throw new OxTechnicalException("no converter is defined (String to ...): " +
									l_MessageTypeInfo.Identity.Id + "-->" +
									l_MessageTypeInfo.Identity.TypeOfMessage.FullName);
							}
						}
					}
				}
				else
				{
					// Null data is accepted only when the type info allows it, and then reaches
					// the message constructor unchanged.
					if (!l_MessageTypeInfo.NullSupported)
					{
						throw new OxTechnicalException("Null not supported : " +
							l_MessageTypeInfo.Identity.Id + "-->" +
							l_MessageTypeInfo.Identity.TypeOfMessage.FullName);
					}
				}

				// An untyped message keeps only the id; converted data is not stored in it.
				if (l_MessageTypeInfo.IsUntypedMessage)
				{
					message = new OxUntypedMessage(l_MessageTypeInfo.Identity.Id);
				}
				else
				{
					Type l_Type = _TypeOfMessage.MakeGenericType(new Type[] { l_MessageTypeInfo.UnderlyingMessageType });

					object[] args = new object[] {
						l_MessageTypeInfo.Identity.Id,
						l_MessageTypeInfo.UnderlyingMessageType,
						l_Data
					};

					// NonPublic is included so the constructor taking (id, underlying type, data)
					// is found even when it is not public.
					BindingFlags flags = BindingFlags.Instance |
						BindingFlags.Public |
						BindingFlags.NonPublic |
						BindingFlags.FlattenHierarchy |
						BindingFlags.InvokeMethod |
						BindingFlags.CreateInstance;

					message = Activator.CreateInstance(l_Type,
						flags,
						null,
						args,
						null);
				}
				// Reached only when a dispatcher is defined; every other case ends in the
				// exception below.
				return message;
			}
			// MessageTypeInfo without dispatcher
			throw new OxTechnicalException(l_MessageTypeInfo.Identity.Id + " --> Dispatch not defined");
		}
		#endregion
	}
}
