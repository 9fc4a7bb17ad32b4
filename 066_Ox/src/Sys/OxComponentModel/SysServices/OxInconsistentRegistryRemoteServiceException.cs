/*
 * Defines a serializable OxServiceTypeException subtype whose constructors each hand their
 * arguments unchanged to the base constructor.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel.SysServices
{
	[Serializable]
	public class OxInconsistentRegistryRemoteServiceException : OxServiceTypeException
	{
		public OxInconsistentRegistryRemoteServiceException()
		{}
		
		public OxInconsistentRegistryRemoteServiceException( string message ) : base( message )
		{}

		public OxInconsistentRegistryRemoteServiceException( string message, Exception inner ) : base( message, inner )
		{}
		
		/// <summary>
		/// Used when deserializing; the base class rebuilds the state from info.
		/// </summary>
		protected OxInconsistentRegistryRemoteServiceException( SerializationInfo info, StreamingContext context ) : base( info, context )
		{}
	}
}
