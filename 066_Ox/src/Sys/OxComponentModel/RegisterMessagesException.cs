using System;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// Error when attempting to register messages.
	/// </summary>
    [System.Serializable]
	public class RegisterMessagesException : Ox.Sys.ModelException.OxTechnicalException
	{

		#region Ctor Region
		/// <summary>
		/// Every registration error derives from this class, so catching RegisterMessagesException
		/// also catches duplicate ID, duplicate type, non-message type and unregistration errors.
		/// </summary>
		public RegisterMessagesException() : base()
		{}

		/// <summary>
		/// A constructor for serializing exceptions.
		/// </summary>
		protected RegisterMessagesException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info,context)
		{}
		
		public RegisterMessagesException ( string message ) : base ( message )
		{}
		
		public RegisterMessagesException	( string message , Exception inner ) : base ( message , inner )
		{}

		#endregion
	}
}
