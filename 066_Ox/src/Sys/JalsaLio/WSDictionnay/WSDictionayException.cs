/*
 * The common serializable base for WSDictionay errors, deriving from OxTechnicalException so
 * handlers for that type also receive these errors.
 */
using System;
using Ox.Sys.ModelException;
using System.Runtime.Serialization;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    [global::System.Serializable]
	public class WSDictionayException : OxTechnicalException
	{
		public WSDictionayException()
		{
		}
		public WSDictionayException(string message) : base(message)
		{
		}
		public WSDictionayException(string message, Exception inner) : base(message, inner)
		{
		}
		/// <summary>
		/// Deserialization constructor; subclasses chain to it to restore their base state.
		/// </summary>
		protected WSDictionayException(SerializationInfo info, StreamingContext context) : base(info, context)
		{
		}
	}
}
