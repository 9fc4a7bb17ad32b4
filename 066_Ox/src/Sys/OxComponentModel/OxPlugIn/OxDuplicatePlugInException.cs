/*
 * Defines another serializable OxPlugInException subtype with no added state, so callers can catch
 * this case apart from its base type.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    public class OxDuplicatePlugInException : OxPlugInException
    {
        public OxDuplicatePlugInException(){}
        public OxDuplicatePlugInException(string message) : base(message){}
        public OxDuplicatePlugInException(string message, Exception inner) : base(message, inner){}
        /// <summary>
        /// Deserialization needs this constructor as well as the Serializable attribute to recreate
        /// the exception.
        /// </summary>
        protected OxDuplicatePlugInException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        { }
    }
}
