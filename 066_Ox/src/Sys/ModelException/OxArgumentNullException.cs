/*
 * Exception type deriving directly from OxTechnicalException rather than from OxArgumentException,
 * so a catch for OxArgumentException does not catch it; constructors only forward to the base.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.ModelException
{
    [Serializable]
    public class OxArgumentNullException : OxTechnicalException
    {
        public OxArgumentNullException()
        {

        }
        public OxArgumentNullException(string message)
            : base(message)
        {

        }

        public OxArgumentNullException(string message, Exception inner)
            : base(message, inner)
        {

        }

        protected OxArgumentNullException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {

        }
    }
}
