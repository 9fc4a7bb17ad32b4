/*
 * Method failure in the HTTP transport utilities, with no state of its own; it exists as a
 * separate type so handlers can tell it apart from HTTPTransportUtilsException.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys.Network.HTTPTransport.Utils.Classes
{
    [Serializable]
    public class HTTPTransportUtilsMethodeException : HTTPTransportUtilsException
	{
		public HTTPTransportUtilsMethodeException() { }
        public HTTPTransportUtilsMethodeException(String message) : base(message) { }
        public HTTPTransportUtilsMethodeException(String message, Exception inner) : base(message, inner) { }

        /// <summary>
        /// Protected so that only the serialization runtime and subclasses rebuild the exception
        /// from stored data.
        /// </summary>
        protected HTTPTransportUtilsMethodeException(SerializationInfo info, StreamingContext context) : base(info, context) { }

    }
} // End of namespace Ox.Framework.Sys.Network.HTTPTransport.Utils.Classes
