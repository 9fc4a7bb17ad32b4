#region

using System;
using System.Runtime.Serialization;

#endregion

namespace Ox.Framework.Sys.Interfaces
{
    /// <summary>
    /// Exception thrown when the when the class should be instanced, but it's not possible.
    /// Difference to the generici C# TypeInitializationException - that it's exception deliberately raised by the programmed object
    /// </summary>
    [Serializable]
    public class ClassInstanceException : PRISATROException
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="ClassInstanceException"/> class.
        /// </summary>
        public ClassInstanceException()
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="ClassInstanceException"/> class.
        /// </summary>
        /// <param name="message">The message that describes the error.</param>
        public ClassInstanceException(string message)
            : base(message)
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="ClassInstanceException"/> class.
        /// </summary>
        /// <param name="message">The error message that explains the reason for the exception.</param>
        /// <param name="inner">The exception that is the cause of the current exception. If the <paramref name="inner"/> parameter is not a null reference (Nothing in Visual Basic), the current exception is raised in a catch block that handles the inner exception.</param>
        public ClassInstanceException(string message, Exception inner)
            : base(message, inner)
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="ClassInstanceException"/> class.
        /// </summary>
        /// <param name="info">The object that holds the serialized object data.</param>
        /// <param name="context">The contextual information about the source or destination.</param>
        protected ClassInstanceException(
            SerializationInfo info,
            StreamingContext context) : base(info, context)
        {
        }
    }
}
