/*
 * ArgumentException subclass that adds no state of its own; each constructor hands its arguments
 * unchanged to the matching ArgumentException constructor, so message, parameter name and inner
 * exception behave exactly as in the base class.
 */
#region Using Directives
using System;
#endregion

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Exception "ArgumentException" de base des framework PRISATRO et classes dérivées
	/// </summary>
	[Serializable]
	public class PRISATROArgumentException : System.ArgumentException
	{
		#region Exception custom constructor
		public PRISATROArgumentException():base() {}

		public PRISATROArgumentException(String msg):base(msg) {}

		public PRISATROArgumentException(String msg, Exception inner):base(msg, inner) {}
		#endregion

		#region Exception support constructor
		/// <summary>
		/// Needed so that this [Serializable] exception can be rebuilt from SerializationInfo when
		/// it is deserialized.
		/// </summary>
		protected PRISATROArgumentException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context):base(info, context) {}
		#endregion

		#region Exception build-in constructor
		public PRISATROArgumentException(System.String message, System.String paramName):base(message, paramName) { }

		public PRISATROArgumentException(System.String message, System.String paramName, System.Exception innerException):base(message, paramName, innerException) { }

		#endregion
	}
}
