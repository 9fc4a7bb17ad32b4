using System;
using System.Runtime.Serialization;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel
{
    /// <summary>
    /// It is thrown when there is an inconsistent wrap-value conversion.
    /// </summary>
    [Serializable]
    public class OxWrapValConverterException : OxException
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="OxWrapValConverterException"/> class without params.
        /// </summary>
        public OxWrapValConverterException()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="OxWrapValConverterException"/> class with message.
        /// </summary>
        /// <param name="message">The exception`s message</param>
        public OxWrapValConverterException( string message )
            : base( message )
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="OxWrapValConverterException"/> class with message and the inner exception.
        /// </summary>
        /// <param name="message">The exception`s message.</param>
        /// <param name="inner">The inner exception.</param>
        public OxWrapValConverterException( string message, Exception inner )
            : base( message, inner )
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="OxWrapValConverterException"/> class with unmanaged params.
        /// </summary>
        /// <param name="info">The unmanaged params information.</param>
        /// <param name="context">The client or server context for using the class.</param>
        protected OxWrapValConverterException( SerializationInfo info, StreamingContext context )
            : base( info, context )
        {
        }
    }
}
