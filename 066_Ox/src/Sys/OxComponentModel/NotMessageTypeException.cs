using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel
{
    /// <summary>
    /// This exception is thrown when an attempt is made to register a message
    /// with a type that is not derived from the Message type.
    /// </summary>
    [Serializable]
	public class NotMessageTypeException : RegisterMessagesException
	{
		public NotMessageTypeException() {}
		public NotMessageTypeException ( string message ) : base ( message ) {}
		public NotMessageTypeException ( string message , Exception inner ) : base ( message , inner ) {}
		/// <summary>
		/// Required for deserialization. A subclass should chain to it from its own serialization
		/// constructor.
		/// </summary>
		protected NotMessageTypeException ( SerializationInfo info , StreamingContext context ) : base ( info , context ) {}
	}
}
