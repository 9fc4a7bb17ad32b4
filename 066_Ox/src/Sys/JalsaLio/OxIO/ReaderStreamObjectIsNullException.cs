/*
 * Serializable exception derived from OxServiceException that carries no extra data; every
 * constructor hands its arguments straight to the base constructor.
 */
using System;
using System.Runtime.Serialization;
using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio.OxIO
{
    [Serializable]
    public class ReaderStreamObjectIsNullException : OxServiceException
    {
        public ReaderStreamObjectIsNullException() { }
        public ReaderStreamObjectIsNullException(string message) : base(message) { }
        public ReaderStreamObjectIsNullException(string message, Exception inner) : base(message, inner) { }
        /// <summary>
        /// Protected constructor that restores an instance from serialization data through the base
        /// class.
        /// </summary>
        protected ReaderStreamObjectIsNullException(
          SerializationInfo info,
          StreamingContext context)
            : base(info, context) { }
    }
}
