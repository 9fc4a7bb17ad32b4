#region

using System;
using System.Runtime.Serialization;

#endregion

namespace Ox.Framework.Sys.Config
{
    /// <summary>
    /// Exception for a configuration text value that cannot be turned into a Boolean. It adds no
    /// members, so callers tell it apart only by type, and a catch for
    /// StandardTypeFromStringConverterException or PRISATROException also catches it. The Serializable
    /// attribute and the protected serialization constructor are needed together; without either,
    /// the exception cannot be serialized and rebuilt.
    /// </summary>
    [Serializable]
    public class StandardTypeFromStringToBooleanConverterException : StandardTypeFromStringConverterException
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringToBooleanConverterException"/> class.
        /// </summary>
        public StandardTypeFromStringToBooleanConverterException()
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringToBooleanConverterException"/> class.
        /// </summary>
        /// <param name="message">The message that describes the error.</param>
        public StandardTypeFromStringToBooleanConverterException(string message)
            : base(message)
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringToBooleanConverterException"/> class.
        /// </summary>
        /// <param name="message">The error message that explains the reason for the exception.</param>
        /// <param name="inner">The exception that is the cause of the current exception. If the <paramref name="inner"/> parameter is not a null reference (Nothing in Visual Basic), the current exception is raised in a catch block that handles the inner exception.</param>
        public StandardTypeFromStringToBooleanConverterException(string message, Exception inner)
            : base(message, inner)
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringToBooleanConverterException"/> class.
        /// </summary>
        /// <param name="info">The object that holds the serialized object data.</param>
        /// <param name="context">The contextual information about the source or destination.</param>
        protected StandardTypeFromStringToBooleanConverterException(
            SerializationInfo info,
            StreamingContext context) : base(info, context)
        {
        }
    }
}
