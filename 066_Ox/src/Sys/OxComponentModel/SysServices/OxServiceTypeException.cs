// Written from the callers in this part (the original file is missing).
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel.SysServices
{
    [Serializable]
    public class OxServiceTypeException : Ox.Sys.ModelException.OxTechnicalException
    {
        public OxServiceTypeException()
        {
        }

        public OxServiceTypeException(string message)
            : base(message)
        {
        }

        public OxServiceTypeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxServiceTypeException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
