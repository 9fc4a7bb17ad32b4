/*
 * Declares three exception types that add no members of their own and pass every constructor
 * argument straight to PRISATROException, so callers can raise and catch them by type alone.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Xml.Serialization;
using Ox.Framework.Sys.Codification;
using Ox.Framework.Sys.PRISATRODiagnostics;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Messaging;


namespace Ox.Framework.Sys.PRISATRODiagnostics
{
	#region Exceptions

	/// <summary>
	/// Marked serializable so instances can cross serialization boundaries together with the
	/// protected constructor below.
	/// </summary>
	[Serializable]
	public class RuntimeEnvironmentInfosException : PRISATROException 
	{
	
		public RuntimeEnvironmentInfosException() : base() 
		{
		}

		public RuntimeEnvironmentInfosException( string message ) : base( message )
		{
		}

		public RuntimeEnvironmentInfosException( string message, Exception inner) : base( message, inner )
		{
		}

		/// <summary>
		/// Deserialization constructor: it adds no fields, so the base rebuilds all state from the
		/// SerializationInfo.
		/// </summary>
		protected RuntimeEnvironmentInfosException( SerializationInfo info, StreamingContext context) : base( info, context )
		{
		}
	}

	/// <summary>
	/// Follows the same four-constructor pattern as the class above, differing only in type.
	/// </summary>
	[Serializable]
	public class PRISATROEnvironmentNotinitializedException : PRISATROException 
	{
	
		public PRISATROEnvironmentNotinitializedException() : base() 
		{
		}

		public PRISATROEnvironmentNotinitializedException( string message ) : base( message )
		{
		}

		public PRISATROEnvironmentNotinitializedException( string message, Exception inner) : base( message, inner )
		{
		}

		/// <summary>
		/// Needed to rebuild this type from serialized data, since it is not inherited from the
		/// base.
		/// </summary>
		protected PRISATROEnvironmentNotinitializedException( SerializationInfo info, StreamingContext context) : base( info, context )
		{
		}
	}


	/// <summary>
	/// Again only a distinct type with the same constructor set.
	/// </summary>
	[Serializable]
	public class PRISATROProviderTextEnvironmentInfosException : PRISATROException 
	{
	
		public PRISATROProviderTextEnvironmentInfosException() : base() 
		{
		}

		public PRISATROProviderTextEnvironmentInfosException( string message ) : base( message )
		{
		}

		public PRISATROProviderTextEnvironmentInfosException( string message, Exception inner ) : base( message, inner )
		{
		}

		/// <summary>
		/// Restores state purely through the base, as no fields are added here.
		/// </summary>
		protected PRISATROProviderTextEnvironmentInfosException( SerializationInfo info, StreamingContext context ) : base( info, context )
		{
		}
	}

	#endregion

}
