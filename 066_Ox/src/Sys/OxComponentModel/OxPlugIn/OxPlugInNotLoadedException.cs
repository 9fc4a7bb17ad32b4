using System;
using System.Runtime.Serialization;
using System.Security.Permissions;

namespace Ox.Sys.OxComponentModel.OxPlugIn {
	/// <summary>
	/// Represents errors that occur when a plug-in could not be loaded.
	/// </summary>
	[Serializable]
	public class OxPlugInNotLoadedException : OxPlugInException {
		#region Constructors

		/// <summary>
		/// Initializes a new instance of the <see cref="OxPlugInNotLoadedException"/> class.
		/// </summary>
		public OxPlugInNotLoadedException()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="OxPlugInNotLoadedException"/> class with 
		/// a specified error message.
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		public OxPlugInNotLoadedException( string message ) :
			base( message )
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="OxPlugInNotLoadedException"/> class with 
		/// a specified error message and a reference to the inner exception that is the cause of this 
		/// exception.
		/// </summary>
		/// <param name="message">The message that describes the error.</param>
		/// <param name="inner">
		/// The exception that is the cause of the current exception. If the inner parameter is not a 
		/// null reference, the current exception is raised in a catch block that handles the inner 
		/// exception.
		/// </param>
		public OxPlugInNotLoadedException( string message, Exception inner ) :
			base( message, inner )
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="OxPlugInNotLoadedException"/> class with serialized data.
		/// </summary>
		/// <param name="info">
		/// The stream storing the object being deserialized.
		/// </param>
		/// <param name="context">
		/// The source and destination of the serialized stream associated with the object.
		/// </param>
		/// <exception cref="SecurityException">
		/// the caller does not have the required permissions.
		/// </exception>
		/// <exception cref="ArgumentNullException">
		/// <paramref name="info"/> is null.
		/// </exception>
		protected OxPlugInNotLoadedException( SerializationInfo info, StreamingContext context ) :
			base( info, context )
		{
		}

		#endregion
	}
}
