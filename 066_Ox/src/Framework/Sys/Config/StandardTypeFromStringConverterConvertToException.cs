#region

using System;
using System.Runtime.Serialization;

#endregion

namespace Ox.Framework.Sys.Config
{
    /// <summary>
    /// Exception thrown when convert from string and the value stored in the configuration T_TARGET is not appropriate 
    /// </summary>
    [Serializable]
    public class StandardTypeFromStringConverterConvertToException : StandardTypeFromStringConverterException
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringConverterConvertToException"/> class.
        /// </summary>
        public StandardTypeFromStringConverterConvertToException()
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringConverterConvertToException"/> class.
        /// </summary>
        /// <param name="message">The message that describes the error.</param>
        public StandardTypeFromStringConverterConvertToException(string message)
            : base(message)
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringConverterConvertToException"/> class.
        /// </summary>
        /// <param name="message">The error message that explains the reason for the exception.</param>
        /// <param name="inner">The exception that is the cause of the current exception. If the <paramref name="inner"/> parameter is not a null reference (Nothing in Visual Basic), the current exception is raised in a catch block that handles the inner exception.</param>
        public StandardTypeFromStringConverterConvertToException(string message, Exception inner)
            : base(message, inner)
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringConverterConvertToException"/> class.
        /// </summary>
        /// <param name="info">The object that holds the serialized object data.</param>
        /// <param name="context">The contextual information about the source or destination.</param>
        protected StandardTypeFromStringConverterConvertToException(
            SerializationInfo info,
            StreamingContext context) : base(info, context)
        {
        }
    }
}
