using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel
{
	#region UnRegisteredMessageException
    /// <summary>
    /// Error from an invalid attempted unregistration of a message.
    /// </summary>
    [Serializable]
	public class UnRegisteredMessageException : RegisterMessagesException
	{

		#region CTor region
		/// <summary>
		/// Implicitly calls the parameterless base constructor, so the base class supplies the
		/// message.
		/// </summary>
		public UnRegisteredMessageException() 
		{}
		
		public UnRegisteredMessageException(string message) : base(message) 
		{}
		
		public UnRegisteredMessageException(string message, Exception inner) : base(message, inner) 
		{}
		
		/// <summary>
		/// A constructor for serializing exceptions.
		/// </summary>
		protected UnRegisteredMessageException(SerializationInfo info, StreamingContext context) : base(info,context) {}

		#endregion
	}
	#endregion
}
