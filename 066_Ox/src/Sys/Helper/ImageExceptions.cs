// Written from the callers in this part (the original file is missing): errors of the image helper.
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.Helper
{
    [Serializable]
    public class ImageNotSupportedException : Ox.Sys.ModelException.OxTechnicalException
    {
        public ImageNotSupportedException()
        {
        }

        public ImageNotSupportedException(string message)
            : base(message)
        {
        }

        public ImageNotSupportedException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected ImageNotSupportedException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class EnumImageHeaderException : Ox.Sys.ModelException.OxTechnicalException
    {
        public EnumImageHeaderException()
        {
        }

        public EnumImageHeaderException(string message)
            : base(message)
        {
        }

        public EnumImageHeaderException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected EnumImageHeaderException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
