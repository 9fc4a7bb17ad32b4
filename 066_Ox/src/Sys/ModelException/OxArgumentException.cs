/*
 * Exception type under OxTechnicalException; each constructor only forwards message, inner
 * exception or serialized state to the base and adds no state of its own.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.ModelException
{
    [Serializable]
    public class OxArgumentException : OxTechnicalException
    {
        public OxArgumentException()
        {

        }
        public OxArgumentException(string message)
            : base(message)
        {

        }

        public OxArgumentException(string message, Exception inner)
            : base(message, inner)
        {

        }

        /// <summary>
        /// Deserialization entry point that the Serializable attribute pattern expects.
        /// </summary>
        protected OxArgumentException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {

        }
    }
}
