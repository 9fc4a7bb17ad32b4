/*
 * Exception type for failures while initializing a session, carrying a MessageList; each
 * constructor hands its arguments to the ExceptionMessagesContainer base.
 */
using System;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.LongOperationEngine.Exceptions
{
    [Serializable]
    public class InitializeSessionException : ExceptionMessagesContainer
    {
        public InitializeSessionException(MessageList messageList)
            : this(messageList, null)
        {
        }

        public InitializeSessionException(MessageList messageList, Exception innerException)
            : base(messageList, innerException)
        {
        }

        /// <summary>
        /// Wraps an existing exception, passing null as the base constructor's second argument.
        /// </summary>
        public InitializeSessionException(Exception exception)
            : base(exception, null)
        {
        }
    }
}
