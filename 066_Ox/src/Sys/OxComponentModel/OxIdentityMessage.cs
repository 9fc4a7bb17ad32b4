/*
 * Identifies a message by a string id plus the type of the message it carries. The id is compared
 * through the shared PRISATROInsensitiveStringComparer passed to the base class. The Extend
 * overrides let an identity be compared against a Type object: equality tests the stored type, and
 * ordering compares full type names with the same comparer.
 */
using System;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Helper;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.RegisterClasse.Classes;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// Represents identity of message.
	/// </summary>
	[NoRegisterType, UnauthorizedRegistrationMessage]
	[Serializable]
	public sealed class OxIdentityMessage : PRISATROIdentifInstanceComparer<string, OxIdentityMessage>, IOxIdentityMessage
	{
		private static Ox.Framework.Sys.Interfaces.IITCObjectComparer<string> comparer = new PRISATROInsensitiveStringComparer();
		
		private readonly Type typeOfMessage;

		protected override bool ExtendEquals(object obj)
		{
			return typeOfMessage.Equals(obj);
		}

		protected override sealed int ExtendCompareTo(object obj)
		{
			// The cast is valid only for objects that ExtendSupportedType accepted.
			return comparer.Compare(typeOfMessage.FullName, ((Type)obj).FullName);
		}

		protected override sealed bool ExtendSupportedType(object obj)
		{
			return Ox.Framework.Sys.Utils.ClassUtils.ClassIs(typeof(Type), obj.GetType());
		}

		public Type TypeOfMessage
		{
			get { return typeOfMessage; }
		}

		public OxIdentityMessage(string id, Type typeOfMessage)
			: base(id, comparer, false)
		{
			this.typeOfMessage = typeOfMessage;
		}
	}	
}
