/*
 * Serves as the business layer's base exception, taking either plain text or a BaseMessage and
 * passing it on to System.Exception.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.Biz.Exceptions
{
    [Serializable]
    public class BizException : Exception
    {
        public BizException()
        {

        }

        /// <summary>
        /// Lets deserialization rebuild the exception from stored serialization data.
        /// </summary>
        protected BizException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            
        }

        public BizException(string message) : base(message)
        {

        }

        public BizException(string message, Exception innerException) : base(message, innerException)
        {

        }

        /// <summary>
        /// Chains to the two-argument form with no inner exception, so Description is read in one
        /// place only.
        /// </summary>
        public BizException(BaseMessage message) : this(message, null)
        {
            
        }

        public BizException(BaseMessage message, Exception innerException) : base(message.Description, innerException)
        {
            
        }
    }
}
