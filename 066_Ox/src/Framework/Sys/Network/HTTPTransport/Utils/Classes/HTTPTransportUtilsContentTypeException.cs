/*
 * Content-type failure in the HTTP transport utilities, kept as its own subtype of
 * HTTPTransportUtilsException so a handler can catch it alone, while a catch of the base type
 * still receives it.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys.Network.HTTPTransport.Utils.Classes
{
    [Serializable]
    public class HTTPTransportUtilsContentTypeException : HTTPTransportUtilsException
	{
		public HTTPTransportUtilsContentTypeException() { }
        public HTTPTransportUtilsContentTypeException(String message) : base(message) { }
        public HTTPTransportUtilsContentTypeException(String message, Exception inner) : base(message, inner) { }

        /// <summary>
        /// The runtime uses this constructor to rebuild the exception from stored data during
        /// deserialization.
        /// </summary>
        protected HTTPTransportUtilsContentTypeException(SerializationInfo info, StreamingContext context) : base(info, context) { }

    }
} // End of namespace Ox.Framework.Sys.Network.HTTPTransport.Utils.Classes
