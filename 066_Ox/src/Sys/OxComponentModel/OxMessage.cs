using System;
using System.ComponentModel;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// Represents a typed message.
	/// </summary>
	/// <typeparam name="T">Message type.</typeparam>
	[NoRegisterType, UnauthorizedRegistrationMessage]
	[Serializable]
	public struct OxMessage<T> : IOxMessage<T>, IOxMessage, _GetIdMessage, _IOxMessage
	{
		private Type typeOfMessage;
		private T value;
		private string id;
		private bool hasValue;

		#region de classe
		/// <summary>
		/// Copies another message; Value is read only when it reports a value, so an empty source
		/// does not throw.
		/// </summary>
		internal OxMessage(IOxMessage<T> nullMessage)
			: this()
		{
			id = nullMessage.Id;
			hasValue = nullMessage.HasValue;
			if (hasValue)
				value = nullMessage.Value;
			typeOfMessage = nullMessage.TypeOfMessage;
		}

		private void CheckValue()
		{
			// Exact type match, so a value of a derived type throws here.
			if (hasValue && value.GetType() != typeOfMessage)
				throw new RegisterMessagesException("incoherent type and Id");
		}

		internal OxMessage(string id, Type typeOfT, T val)
			: this(id, typeOfT)
		{
			value = val;
			// A null reference payload gives an empty message, not a message holding null.
			hasValue = value != null;
		}

		internal OxMessage(string id, Type typeOfT)
		{
			// Zeroes every field first; a struct constructor must assign all fields before calling
			// methods.
			this = new OxMessage<T>();
			InitIdMessage(id, typeOfT);
			hasValue = false;
			// hasValue is false here, so the check does nothing.
			CheckValue();
		}

		public OxMessage(T value)
		{
			this = new OxMessage<T>();
			InitIdMessage(null, typeof(T));
			this.value = value;
			// The public constructor registers no id, so the id is looked up from T.
			hasValue = value != null;
			CheckValue();
		}

		private void InitIdMessage(string idUntypedMessage, Type typeOfT)
		{
			try
			{
				typeOfMessage = typeOfT;

				// A null id means the id is looked up from the type, which must be a registered
				// user message type.
				if (idUntypedMessage == null)
				{
					OxRegisterMessages.IsUserMessageType(typeOfMessage, true);
					id = OxRegisterMessages.GetId(typeOfMessage, true);

				}
				else
				{
					if (!OxRegisterMessages.IsUntypedMessage(typeOfMessage))
						throw new OxInvalidCastException(String.Concat(typeOfMessage.FullName, " not UntypedMessage"));

					OxRegisterMessages.IsRegistered(idUntypedMessage, true);
					id = idUntypedMessage;
				}
			}
			catch (Exception ex)
			{
				// Every failure is rethrown as NullableMessageException, with the original kept as
				// the inner exception.
				throw new NullableMessageException(ex.Message, ex);
			}
		}

		/// <summary>
		/// Gets whether the message holds a value.
		/// </summary>
		public bool HasValue
		{
			get { return hasValue; }
		}

		/// <summary>
		/// Get id of message.
		/// </summary>
		public string Id
		{
			get { return id; }
		}

		[Browsable(false)]
		public T Value
		{
			get
			{
				if (!hasValue)
					throw new OxArgumentNullException("no Value");

				return value;
			}
		}

		public Type TypeOfMessage
		{
			get
			{
				// A default(OxMessage<T>) has no type or id; the first read resolves both from T.
				if (typeOfMessage == null)
					InitIdMessage(null, typeof(T));

				return typeOfMessage;
			}
		}
		#endregion

		#region Get Value
		/// <summary>
		/// Returns the value of the current OxMessage object if the Value property contains a valid value, 
		/// or the default value for the underlying type if the Value property is null.
		/// </summary>
		/// <returns>The underlying value type T of the Value property if the value of that property is not null; otherwise,
		/// the default value of the underlying type.</returns>
		public T GetValueOrDefault()
		{
			return value;
		}

		/// <summary>
		/// Returns the value of the current OxMessage object if the Value property contains a valid value,
		/// or a specified default value if the Value property is null. 
		/// </summary>
		/// <param name="defaultValue">The value returns by this method if the Value property of the current OxMessage object
		/// is null.</param>
		/// <returns>The value of the Value property if the value of that property is not null; 
		/// otherwise, the defaultValue parameter.</returns>
		public T GetValueOrDefault(T defaultValue)
		{
			if (!HasValue)
				return defaultValue;

			return value;
		}

		/// <summary>
		/// An empty message equals only null; otherwise it is compared with the payload, not with
		/// another message.
		/// </summary>
		public override bool Equals(object other)
		{
			if (!HasValue)
				return (other == null);
			if (other == null)
				return false;

			return value.Equals(other);
		}

		public override int GetHashCode()
		{
			// An empty message hashes to 0, which matches its equality to null.
			if (!HasValue)
				return 0;

			return value.GetHashCode();
		}

		public override string ToString()
		{
			if (!HasValue)
				return string.Empty;

			return value.ToString();
		}

		#region IOxMessage Membres

		object _IOxMessage.GetValueOrDefault()
		{
			return GetValueOrDefault();
		}

		#endregion
		#endregion

		#region Operator
		/// <summary>
		/// Every implicit conversion goes through the public constructor and its registration
		/// lookup.
		/// </summary>
		public static implicit operator OxMessage<T>(T value)
		{
			return new OxMessage<T>(value);
		}

		/// <summary>
		/// Throws on an empty message, because Value does.
		/// </summary>
		public static explicit operator T(OxMessage<T> value)
		{
			return value.Value;
		}
		#endregion

		#region Operator Untyped
		public static OxMessage<StdT> NewIdMessage<StdT>(string id)
		{
			return new OxMessage<StdT>(id, typeof(StdT));
		}

		/// <summary>
		/// Creates a message with the given id and value.
		/// </summary>
		public static OxMessage<StdT> NewIdMessage<StdT>(string id, StdT val)
		{
			return new OxMessage<StdT>(id, typeof(StdT), val);
		}
		#endregion
	}
}
