/*
 * Middle layer between OxException and the two argument exceptions; each constructor forwards to
 * OxException unchanged, so catching it also catches OxArgumentException and
 * OxArgumentNullException.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.ModelException
{
    [Serializable]
    public class OxTechnicalException : OxException
    {
        public OxTechnicalException()
        {

        }
        public OxTechnicalException(string message)
            : base(message)
        {

        }

        public OxTechnicalException(string message, Exception inner)
            : base(message, inner)
        {

        }

        protected OxTechnicalException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {

        }
    }
}
