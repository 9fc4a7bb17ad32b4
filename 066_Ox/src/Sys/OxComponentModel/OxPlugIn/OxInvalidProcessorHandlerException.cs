/*
 * Defines a serializable OxPlugInException subtype that carries only the base message and inner
 * exception, so handlers can catch it by type.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    public class OxInvalidProcessorHandlerException : OxPlugInException
    {
        public OxInvalidProcessorHandlerException(){}
        public OxInvalidProcessorHandlerException(string message) : base(message){}
        public OxInvalidProcessorHandlerException(string message, Exception inner) : base(message, inner){}
        /// <summary>
        /// Deserialization calls this constructor; without it, a serialized instance could not be
        /// rebuilt.
        /// </summary>
        protected OxInvalidProcessorHandlerException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        { }
    }
}
