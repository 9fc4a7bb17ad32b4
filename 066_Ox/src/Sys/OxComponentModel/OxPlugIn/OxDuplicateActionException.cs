/*
 * Defines a serializable OxPlugInException subtype that adds no state; its constructors only pass
 * their arguments to the base.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
	[Serializable]
	public class OxDuplicateActionException : OxPlugInException
	{
		public OxDuplicateActionException()
		{}
		public OxDuplicateActionException(string message)
			: base(message)
		{}
		public OxDuplicateActionException(string message, Exception inner)
			: base(message, inner)
		{}
		/// <summary>
		/// Runtime serialization calls this constructor to rebuild the exception from stored data.
		/// </summary>
		protected OxDuplicateActionException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
		}
	}
}
