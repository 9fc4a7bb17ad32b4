/*
 * An exception type that adds no state of its own; messages collect instances of it in their fault
 * list.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.UI.Shared.Exceptions
{
    [Serializable]
    public class ProteoException : Exception
    {
        public ProteoException()
        {
        }

        public ProteoException(string message) : base(message)
        {
        }

        public ProteoException(string message, Exception innerException) : base(message, innerException)
        {
        }

        /// <summary>
        /// Lets the base class rebuild message and inner exception from serialized data.
        /// </summary>
        protected ProteoException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }
}
