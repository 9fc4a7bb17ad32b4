using System;

using Ox.Sys.ModelException;
using Ox.ServerApplicationServices;
	
	namespace Ox.ProxyApplicationServices
	{
	 
		#region OxException
		
		/// <summary>
		/// Custom exception that is thrown by the methods of PelmeZa in the case of having a technical error.
		/// </summary>
		[Serializable]
		public class PelmeZaException : OxTechnicalException
		{
			/// <summary>
			/// Default constructor for the <code>PelmeZaException</code>.
			/// </summary>
			public PelmeZaException()
				: base()
			{
	
			}
	
			/// <summary>
			/// Constructor of the <code>PelmeZaException</code>.
			/// </summary>
			/// <param name="message">the message for the exception</param>
			public PelmeZaException(String message)
				: base(message)
			{
	
			}
	
			/// <summary>		
			/// Constructor of the <code>PelmeZaException</code>.
			/// </summary>
			/// <param name="message">the message for the exception</param>
			/// <param name="inner">The inner exception</param>
			public PelmeZaException(String message, Exception inner)
				: base(message, inner)
			{
	
			}
	
			/// <summary>		
			/// Constructor of the <code>PelmeZaException</code>.
			/// </summary>
			/// <param name="info">Message and exception related information</param>
			/// <param name="context">Destination and source of the serailized stream</param>
			protected PelmeZaException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
				: base(info, context)
			{
	
			}
			
		}
	
		#endregion	
				
		#region PelmeZaAuthenticationNotCallException
	
		/// <summary>
		/// For the case authentication not called
		/// </summary>	
		[Serializable]
		public class PelmeZaAuthenticationNotCallException : PelmeZaException
		{
	
			/// <summary>
			/// Default constructor for the PelmeZaAuthenticationNotCallException. This type derives
			/// from PelmeZaException, so a catch clause for PelmeZaException also catches it; a handler
			/// meant only for the case where authentication was not called has to be placed before
			/// the more general one. No message or inner exception is passed here, so callers that
			/// need to say which call came before authentication should use the message overloads.
			/// </summary>
			public PelmeZaAuthenticationNotCallException()
				: base()
			{
			}
	
			/// <summary>
			/// Constructor of the <code>PelmeZaAuthenticationNotCallException</code>.
			/// </summary>
			/// <param name="message">the message for the exception</param>
			public PelmeZaAuthenticationNotCallException(String message)
				: base(message)
			{
			}
	
			/// <summary>
			/// Constructor of the <code>PelmeZaAuthenticationNotCallException</code>.
			/// </summary>
			/// <param name="message">the message for the exception</param>
			/// <param name="inner">The inner exception</param>
			public PelmeZaAuthenticationNotCallException(String message, Exception inner)
				: base(message, inner)
			{
			}
	
			/// <summary>
			/// Constructor of the <code>PelmeZaAuthenticationNotCallException</code>.
			/// </summary>
			/// <param name="info">Message and exception related information</param>
			/// <param name="context">Destination and source of the serailized stream</param>
			protected PelmeZaAuthenticationNotCallException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
				: base(info, context)
			{
			}
			
		}
		#endregion
	}
