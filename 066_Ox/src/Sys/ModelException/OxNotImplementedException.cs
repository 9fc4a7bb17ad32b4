// Written from the callers in this part (the original file is missing).
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.ModelException
{
    [Serializable]
    public class OxNotImplementedException : OxTechnicalException
    {
        public OxNotImplementedException()
        {
        }

        public OxNotImplementedException(string message)
            : base(message)
        {
        }

        public OxNotImplementedException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxNotImplementedException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
