/*
 * Represents concurrency failures in the business layer. It adds no state of its own and forwards
 * every constructor to BizException, so a handler that catches BizException also catches it.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.Biz.Exceptions
{
    public class BizConcurrencyException : BizException
    {
        public BizConcurrencyException()
        {
            
        }

        protected BizConcurrencyException(SerializationInfo info, StreamingContext context) : base(info, context)
        {

        }

        public BizConcurrencyException(string message) : base(message)
        {

        }

        public BizConcurrencyException(string message, Exception innerException) : base(message, innerException)
        {

        }

        public BizConcurrencyException(BaseMessage message) : this(message, null)
        {

        }

        /// <summary>
        /// Only the message's Description becomes the exception text, and a null message throws
        /// NullReferenceException here.
        /// </summary>
        public BizConcurrencyException(BaseMessage message, Exception innerException) : base(message.Description, innerException)
        {

        }
    }
}
