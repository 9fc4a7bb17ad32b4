using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.Common.Exceptions
{
    /// <summary>
    /// The framework's general exception: a MessageCodes code, its arguments and an optional
    /// inner exception.
    /// </summary>
    [Serializable]
    public class AlyCEException : BaseAlyCEException
    {
        public AlyCEException(MessageCodes errorCode)
            : base(errorCode, null, null)
        {
        }

        public AlyCEException(MessageCodes errorCode, Exception innerException)
            : base(errorCode, null, innerException)
        {
        }

        public AlyCEException(MessageCodes errorCode, string[] args)
            : base(errorCode, args, null)
        {
        }

        public AlyCEException(MessageCodes errorCode, string[] args, Exception innerException)
            : base(errorCode, args, innerException)
        {
        }

        protected AlyCEException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
