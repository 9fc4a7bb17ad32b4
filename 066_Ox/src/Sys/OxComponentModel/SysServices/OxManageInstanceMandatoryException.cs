/*
 * Declares a serializable exception deriving from OxServiceTypeException; its four constructors
 * add no state and pass the message, inner exception or serialization data straight to the base
 * class.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel.SysServices
{
	[Serializable]
	public class OxManageInstanceMandatoryException : OxServiceTypeException
	{
		public OxManageInstanceMandatoryException()
		{}
		
		public OxManageInstanceMandatoryException( string message ) : base( message )
		{}

		public OxManageInstanceMandatoryException( string message, Exception inner ) : base( message, inner )
		{}
		
		protected OxManageInstanceMandatoryException( SerializationInfo info, StreamingContext context ) : base( info, context )
		{}
	}
}
