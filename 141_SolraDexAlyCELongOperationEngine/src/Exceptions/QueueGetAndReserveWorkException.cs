using System;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.LongOperationEngine.Exceptions
{
	/// <summary>
    /// Exception OF QueueGetAndReserveWork
	/// </summary>
	[Serializable]
    public class QueueGetAndReserveWorkException : ExceptionMessagesContainer
	{
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
        public QueueGetAndReserveWorkException(MessageList messageList)
			: this(messageList, null)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		/// <param name="innerException"></param>
        public QueueGetAndReserveWorkException(MessageList messageList, Exception innerException)
			: base(messageList, innerException)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="exception"></param>
        public QueueGetAndReserveWorkException(Exception exception)
			: base(exception)
		{ }
	}
}
