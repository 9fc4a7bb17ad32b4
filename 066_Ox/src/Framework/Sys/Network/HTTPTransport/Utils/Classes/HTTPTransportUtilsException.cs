/*
 * Shared base for the HTTP transport utility exceptions: the content-type and method exceptions
 * derive from it, so one catch of this type covers both.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys.Network.HTTPTransport.Utils.Classes
{
	[Serializable]
	public class HTTPTransportUtilsException:PRISATROException
	{
		public HTTPTransportUtilsException():base(){}
		public HTTPTransportUtilsException(String message) : base(message){}
		public HTTPTransportUtilsException(String message, Exception inner) : base(message, inner){}

		/// <summary>
		/// Subclasses chain their serialization constructors here, passing the stored data on to
		/// PRISATROException.
		/// </summary>
		protected HTTPTransportUtilsException(SerializationInfo info, StreamingContext context):base(info, context){}
	}

}
