// Written from the callers in this part (the original file is missing): errors of the services.
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.ModelException
{
    [Serializable]
    public class OxServiceException : OxTechnicalException
    {
        public OxServiceException()
        {
        }

        public OxServiceException(string message)
            : base(message)
        {
        }

        public OxServiceException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxServiceException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
