using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel
{
    /// <summary>Defines an exception for message registration, this exception is defined as a serializable type.</summary>
    [Serializable]
    public sealed class NullableMessageException : RegisterMessagesException
    {
        /// <summary>Initializes a new instance of the <see cref="NullableMessageException"/> class.</summary>
        public NullableMessageException()
        {
        }

        /// <summary>Initializes a new instance of the <see cref="NullableMessageException"/> class with a specific error message.</summary>
        /// <param name="message">The error message string to be displayed.</param>
        public NullableMessageException(string message)
            : base(message)
        {
        }

        /// <summary>Initializes a new instance of the <see cref="NullableMessageException"/> class with an inner exception.</summary>
        /// <param name="message">The error message string to be displayed.</param>
        /// <param name="inner">The embedded exception.</param>
        public NullableMessageException(string message, Exception inner)
            : base(message, inner)
        {
        }

        /// <summary>Initializes a new instance of the <see cref="NullableMessageException"/> class with specific serialization information and context.</summary>
        /// <param name="info">Information for the exception to serialize itself.</param>
        /// <param name="context">The serialization context for the exception.</param>
        public NullableMessageException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
