using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel
{
    /// <summary>
    /// This exception is thrown wehn an attempt is made to register a message
    /// using a message ID that is already registered.
    /// </summary>
    [Serializable]
	public class DuplicateIdMessageException : RegisterMessagesException
	{
		public DuplicateIdMessageException() {}
		public DuplicateIdMessageException ( string message ) : base ( message ) {}
		public DuplicateIdMessageException ( string message , Exception inner ) : base ( message , inner ) {}
		/// <summary>
		/// The runtime calls this constructor when deserializing a [Serializable] exception.
		/// Without it the exception cannot be rebuilt after crossing a serialization boundary.
		/// </summary>
		protected DuplicateIdMessageException ( SerializationInfo info , StreamingContext context ) : base ( info , context ) {}
	}
}
