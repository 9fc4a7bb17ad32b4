namespace SolraDex.AlyCE.LongOperationEngine
{
    using System;

    /// <summary>
    /// This exception class is used for long operation throw exceptions.
    /// </summary>
    [Serializable]
    public class LongOperationException : Exception
    {
        #region Constructors and Destructors

        /// <summary>
        /// Initializes a new instance of the <see cref="LongOperationException" /> class.
        /// </summary>
        public LongOperationException()
            : base()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="LongOperationException" /> class.
        /// </summary>
        /// <param name="message">Exception message.</param>
        public LongOperationException(string message)
            : base(message)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="LongOperationException" /> class.
        /// </summary>
        /// <param name="message">Exception message.</param>
        /// <param name="innerException">Inner exception.</param>
        public LongOperationException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="LongOperationException" /> class.
        /// </summary>
        /// <param name="info">Serialization info.</param>
        /// <param name="context">Streaming context.</param>
        protected LongOperationException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }

        #endregion
    }
}
