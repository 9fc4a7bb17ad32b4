// Written from the callers in this part (the original file is missing).
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    public class OxPlugInException : Ox.Sys.ModelException.OxTechnicalException
    {
        public OxPlugInException()
        {
        }

        public OxPlugInException(string message)
            : base(message)
        {
        }

        public OxPlugInException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxPlugInException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxInvalidCommandIdException : OxPlugInException
    {
        public OxInvalidCommandIdException()
        {
        }

        public OxInvalidCommandIdException(string message)
            : base(message)
        {
        }

        public OxInvalidCommandIdException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxInvalidCommandIdException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
