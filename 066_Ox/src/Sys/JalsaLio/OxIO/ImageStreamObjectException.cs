// Written from the callers in this part (the original file is missing).
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.JalsaLio.OxIO
{
    [Serializable]
    public class ImageStreamObjectException : Ox.Sys.ModelException.OxServiceException
    {
        public ImageStreamObjectException()
        {
        }

        public ImageStreamObjectException(string message)
            : base(message)
        {
        }

        public ImageStreamObjectException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected ImageStreamObjectException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
