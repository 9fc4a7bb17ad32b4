/*
 * Declares an exception type for the attribute manager that derives from PRISATROException and
 * passes each constructor's message, inner exception or serialization data on to the base class.
 */
using System;
using System.Data.SqlClient;

namespace Ox.Framework.Sys.AttributeManager
{
	/// <summary>
	/// The Serializable attribute works together with the protected serialization constructor
	/// below, so instances can be serialized.
	/// </summary>
	[Serializable]
	public class InfosAttributeManagerException : PRISATROException
	{
		public InfosAttributeManagerException()
		{

		}

		public InfosAttributeManagerException( string message ) : base( message )
		{

		}

		public InfosAttributeManagerException( string message, Exception inner ) : base( message, inner )
		{

		}



		// Contructor neccesary for serialization when passing 
		// exceptions between serverdomains
		protected InfosAttributeManagerException( System.Runtime.Serialization.SerializationInfo info, 
			System.Runtime.Serialization.StreamingContext context) : base ( info, context )
		{
		}
	}
}
