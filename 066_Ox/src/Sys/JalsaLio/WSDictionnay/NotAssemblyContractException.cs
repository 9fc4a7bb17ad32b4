/*
 * A serializable exception in the WSDictionay family whose constructors pass everything to
 * WSDictionayException, so a handler for that base type also catches it.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    [global::System.Serializable]
	public class NotAssemblyContractException : WSDictionayException
	{
		public NotAssemblyContractException()
		{
		}
		public NotAssemblyContractException(string message) : base(message)
		{
		}
		public NotAssemblyContractException(string message, Exception inner) : base(message, inner)
		{
		}
		/// <summary>
		/// Rebuilds the exception from stored data when it is deserialized, as the Serializable
		/// marking requires.
		/// </summary>
		protected NotAssemblyContractException(SerializationInfo info, StreamingContext context) : base(info, context)
		{
		}
	}
}
