/*
 * A serializable exception deriving directly from Exception, with the four usual constructors.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Exception sur modification culture courante
    /// </summary>
    [Serializable]
    public class CultureInfoHelperException : Exception
    {
        public CultureInfoHelperException()
            : base()
        {
        }

        public CultureInfoHelperException(string message)
            : base(message)
        {
        }

        /// <summary>
        /// Keeps the causing exception in InnerException so its details survive the wrapping.
        /// </summary>
        public CultureInfoHelperException(string message, Exception inner)
            : base(message, inner)
        {
        }

        /// <summary>
        /// Lets the serialization runtime rebuild the exception from stored data.
        /// </summary>
        protected CultureInfoHelperException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }

    }
}
