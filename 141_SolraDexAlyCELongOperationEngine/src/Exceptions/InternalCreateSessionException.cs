/*
 * Exception type for failures in internal session creation, carrying a MessageList; each
 * constructor forwards to the ExceptionMessagesContainer base.
 */
using System;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.LongOperationEngine.Exceptions
{
    [Serializable]
    public class InternalCreateSessionException : ExceptionMessagesContainer
    {
        public InternalCreateSessionException(MessageList messageList)
            : this(messageList, null)
        {
        }

        public InternalCreateSessionException(MessageList messageList, Exception innerException)
            : base(messageList, innerException)
        {
        }

        /// <summary>
        /// Builds the error from an existing exception instead of a message list, passing null as
        /// the second base argument.
        /// </summary>
        public InternalCreateSessionException(Exception exception)
            : base(exception, null)
        {
        }
    }
}
