using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys.Network.EMail
{
	#region PRISATROEmailException

	/// <summary>
	/// Base exception fo EMail action
	/// </summary>
	[Serializable()]
	public class PRISATROEmailException : PRISATROException
	{
		/// <summary>
		///  Initializes a new instance of the PRISATROEmailException class
		/// </summary>
		public PRISATROEmailException() : base() { }
		/// <summary>
		/// Initializes a new instance of the PRISATROEmailException class with a specified error message.
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		public PRISATROEmailException(string message) : base(message) { }
		/// <summary>
		/// Initializes a new instance of the PRISATROEmailException class with a specified error message and a reference to the inner exception that is the cause of this exception.	
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		/// <param name="inner">The exception that is the cause of the current exception, or a null reference if no inner exception is specified.</param>
		public PRISATROEmailException(string message, System.Exception inner) : base(message, inner) { }
		/// <summary>
		///  Initializes a new instance of the PRISATROEmailException class with serialized data.
		/// </summary>
		/// <param name="info">The object that holds the serialized object data.</param>
		/// <param name="context">The contextual information about the source or destination.</param>
		protected PRISATROEmailException(SerializationInfo info, StreamingContext context) : base(info, context) { }
	}
	#endregion

	#region PRISATRONotFoundManagerEmailClientException

	/// <summary>
	/// The Exception for PRISATRONotFoundManagerEmailClient.
	/// </summary>
	[Serializable()]
	public class PRISATRONotFoundManagerEmailClientException : PRISATROEmailException
	{
		/// <summary>
		///  Initializes a new instance of the PRISATRONotFoundManagerEmailClientException class
		/// </summary>
		public PRISATRONotFoundManagerEmailClientException() : base() { }
		/// <summary>
		/// Initializes a new instance of the PRISATRONotFoundManagerEmailClientException class with a specified error message.
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		public PRISATRONotFoundManagerEmailClientException(string message) : base(message) { }
		/// <summary>
		/// Initializes a new instance of the PRISATRONotFoundManagerEmailClientException class with a specified error message and a reference to the inner exception that is the cause of this exception.	
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		/// <param name="inner">The exception that is the cause of the current exception, or a null reference if no inner exception is specified.</param>
		public PRISATRONotFoundManagerEmailClientException(string message, System.Exception inner) : base(message, inner) { }
		/// <summary>
		///  Initializes a new instance of the PRISATRONotFoundManagerEmailClientException class with serialized data.
		/// </summary>
		/// <param name="info">The object that holds the serialized object data.</param>
		/// <param name="context">The contextual information about the source or destination.</param>
		protected PRISATRONotFoundManagerEmailClientException(SerializationInfo info, StreamingContext context) : base(info, context) { }
	}
	#endregion

	#region PRISATRONotFoundEMailElementException

	/// <summary>
	/// The Exception for PRISATRONotFoundEMailElement.
	/// </summary>
	[Serializable()]
	public class PRISATRONotFoundEMailElementException : PRISATROEmailException
	{
		/// <summary>
		///  Initializes a new instance of the PRISATRONotFoundEMailElementException class
		/// </summary>
		public PRISATRONotFoundEMailElementException() : base() { }
		/// <summary>
		/// Initializes a new instance of the PRISATRONotFoundEMailElementException class with a specified error message.
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		public PRISATRONotFoundEMailElementException(string message) : base(message) { }
		/// <summary>
		/// Initializes a new instance of the PRISATRONotFoundEMailElementException class with a specified error message and a reference to the inner exception that is the cause of this exception.	
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		/// <param name="inner">The exception that is the cause of the current exception, or a null reference if no inner exception is specified.</param>
		public PRISATRONotFoundEMailElementException(string message, System.Exception inner) : base(message, inner) { }
		/// <summary>
		///  Initializes a new instance of the PRISATRONotFoundEMailElementException class with serialized data.
		/// </summary>
		/// <param name="info">The object that holds the serialized object data.</param>
		/// <param name="context">The contextual information about the source or destination.</param>
		protected PRISATRONotFoundEMailElementException(SerializationInfo info, StreamingContext context) : base(info, context) { }
	}
	#endregion

	#region PRISATROSmtpClientNotDefinedException

	/// <summary>
	/// The Exception for PRISATROSmtpClientNotDefined.
	/// </summary>
	[Serializable()]
	public class PRISATROSmtpClientNotDefinedException : PRISATROEmailException
	{
		/// <summary>
		///  Initializes a new instance of the PRISATROSmtpClientNotDefinedException class
		/// </summary>
		public PRISATROSmtpClientNotDefinedException() : base() { }
		/// <summary>
		/// Initializes a new instance of the PRISATROSmtpClientNotDefinedException class with a specified error message.
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		public PRISATROSmtpClientNotDefinedException(string message) : base(message) { }
		/// <summary>
		/// Initializes a new instance of the PRISATROSmtpClientNotDefinedException class with a specified error message and a reference to the inner exception that is the cause of this exception.	
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		/// <param name="inner">The exception that is the cause of the current exception, or a null reference if no inner exception is specified.</param>
		public PRISATROSmtpClientNotDefinedException(string message, System.Exception inner) : base(message, inner) { }
		/// <summary>
		///  Initializes a new instance of the PRISATROSmtpClientNotDefinedException class with serialized data.
		/// </summary>
		/// <param name="info">The object that holds the serialized object data.</param>
		/// <param name="context">The contextual information about the source or destination.</param>
		protected PRISATROSmtpClientNotDefinedException(SerializationInfo info, StreamingContext context) : base(info, context) { }
	}
	#endregion

	#region PRISATROMailAdressConverterException

	/// <summary>
	/// The Exception for PRISATROMailAdressConverter.
	/// </summary>
	[Serializable()]
	public class PRISATROMailAdressConverterException : PRISATROEmailException
	{
		/// <summary>
		///  Initializes a new instance of the PRISATROMailAdressConverterException class
		/// </summary>
		public PRISATROMailAdressConverterException() : base() { }
		/// <summary>
		/// Initializes a new instance of the PRISATROMailAdressConverterException class with a specified error message.
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		public PRISATROMailAdressConverterException(string message) : base(message) { }
		/// <summary>
		/// Initializes a new instance of the PRISATROMailAdressConverterException class with a specified error message and a reference to the inner exception that is the cause of this exception.	
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		/// <param name="inner">The exception that is the cause of the current exception, or a null reference if no inner exception is specified.</param>
		public PRISATROMailAdressConverterException(string message, System.Exception inner) : base(message, inner) { }
		/// <summary>
		///  Initializes a new instance of the PRISATROMailAdressConverterException class with serialized data.
		/// </summary>
		/// <param name="info">The object that holds the serialized object data.</param>
		/// <param name="context">The contextual information about the source or destination.</param>
		protected PRISATROMailAdressConverterException(SerializationInfo info, StreamingContext context) : base(info, context) { }
	}
	#endregion
}
