// Written from the callers in this part (the original file is missing).
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.JalsaLio.Helpers
{
    [Serializable]
    public class ValnetiaCultureInfoException : Ox.Sys.ModelException.OxTechnicalException
    {
        public ValnetiaCultureInfoException()
        {
        }

        public ValnetiaCultureInfoException(string message)
            : base(message)
        {
        }

        public ValnetiaCultureInfoException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected ValnetiaCultureInfoException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
