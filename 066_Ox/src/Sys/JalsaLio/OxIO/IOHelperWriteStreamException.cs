// Written from the callers in this part (the original file is missing).
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.JalsaLio.OxIO
{
    [Serializable]
    public class IOHelperWriteStreamException : Ox.Sys.ModelException.OxTechnicalException
    {
        public IOHelperWriteStreamException()
        {
        }

        public IOHelperWriteStreamException(string message)
            : base(message)
        {
        }

        public IOHelperWriteStreamException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected IOHelperWriteStreamException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
