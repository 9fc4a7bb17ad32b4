/*
 * Declares a serializable exception type whose four constructors each pass their arguments
 * unchanged to the matching Exception base constructor.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.Proteo.Shared.Exceptions
{
    [Serializable]
    public class ProteoException : Exception
    {
        public ProteoException()
        {}

        public ProteoException(string message)
            : base(message)
        {}

        public ProteoException(string message, Exception innerException)
            : base(message, innerException)
        {}

        /// <summary>
        /// Serialization constructor; with the Serializable attribute, it lets an instance be
        /// rebuilt from SerializationInfo through the base class.
        /// </summary>
        protected ProteoException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {}
    }
}
