using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel
{
    /// <summary>
    /// This exception is thrown whenj an attempt is made to register a message
    /// using a message type that is already registered.
    /// </summary>
    [Serializable]
	public class DuplicateTypeMessageException : RegisterMessagesException
	{
		public DuplicateTypeMessageException() {}
		public DuplicateTypeMessageException ( string message ) : base ( message ) {}
		public DuplicateTypeMessageException ( string message , Exception inner ) : base ( message , inner ) {}
		/// <summary>
		/// Keep this protected constructor so the exception can be deserialized, as with
		/// DuplicateIdMessageException.
		/// </summary>
		protected DuplicateTypeMessageException ( SerializationInfo info , StreamingContext context ) : base ( info , context ) {}
	}
}
