#region

using System;
using System.Runtime.Serialization;

#endregion

namespace Ox.Framework.Sys.Config
{
    /// <summary>
    /// Base exception for all <see cref="StandardTypeFromStringConverter{T}"/>
    /// </summary>
    [Serializable]
    public class StandardTypeFromStringConverterException : PRISATROException
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringConverterException"/> class.
        /// </summary>
        public StandardTypeFromStringConverterException()
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringConverterException"/> class.
        /// </summary>
        /// <param name="message">The message that describes the error.</param>
        public StandardTypeFromStringConverterException(string message)
            : base(message)
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringConverterException"/> class.
        /// </summary>
        /// <param name="message">The error message that explains the reason for the exception.</param>
        /// <param name="inner">The exception that is the cause of the current exception. If the <paramref name="inner"/> parameter is not a null reference (Nothing in Visual Basic), the current exception is raised in a catch block that handles the inner exception.</param>
        public StandardTypeFromStringConverterException(string message, Exception inner)
            : base(message, inner)
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="StandardTypeFromStringConverterException"/> class.
        /// </summary>
        /// <param name="info">The object that holds the serialized object data.</param>
        /// <param name="context">The contextual information about the source or destination.</param>
        protected StandardTypeFromStringConverterException(
            SerializationInfo info,
            StreamingContext context) : base(info, context)
        {
        }
    }
}
