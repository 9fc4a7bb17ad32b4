/*
 * Serializable exception type derived from OxServiceException whose constructors forward to the
 * matching base constructor.
 */
using System;
using Ox.Sys.ModelException;
using System.Runtime.Serialization;
using System.Security.Permissions;

namespace Ox.Sys.JalsaLio.Entity
{
	/// <summary>
	/// Application Services Exceptions 
	/// </summary>
	[Serializable]
	public class FactoryApplicationServicesException : OxServiceException
	{
		#region Constructors
		public FactoryApplicationServicesException() 
		{
		}

		public FactoryApplicationServicesException(string message) : base(message)
		{

		}


		/// <summary>
		/// Lets callers wrap a lower-level failure, passing it on as the inner exception.
		/// </summary>
		public FactoryApplicationServicesException(string message, Exception inner)
			: base(message, inner)
		{
		}
		/// <summary>
		/// Deserialization rebuilds the exception through this constructor; derived types can chain
		/// to it.
		/// </summary>
		protected FactoryApplicationServicesException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{

		}


		#endregion
	}
}
