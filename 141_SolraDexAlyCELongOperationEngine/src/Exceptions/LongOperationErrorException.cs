using System;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.LongOperationEngine.Exceptions
{
	/// <summary>
	/// Exception of longOperation
	/// </summary>
	[Serializable]
	public class LongOperationErrorException : ExceptionMessagesContainer
	{
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		public LongOperationErrorException(MessageList messageList)
			: this(messageList, null)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		/// <param name="innerException"></param>
		public LongOperationErrorException(MessageList messageList, Exception innerException)
			: base(messageList, innerException)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="exception"></param>
		public LongOperationErrorException(Exception exception)
			: base(exception)
		{ }
	}
}
