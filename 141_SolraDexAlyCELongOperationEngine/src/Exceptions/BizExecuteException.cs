using System;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.LongOperationEngine.Exceptions
{
	/// <summary>
	/// Exception oriented to bizExecute
	/// </summary>
	[Serializable]
	public class BizExecuteException : ExceptionMessagesContainer
	{
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		public BizExecuteException(MessageList messageList)
			: this(messageList, null)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		/// <param name="innerException"></param>
		public BizExecuteException(MessageList messageList, Exception innerException)
			: base(messageList, innerException)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="exception"></param>
		public BizExecuteException(Exception exception)
			: base(exception)
		{ }
	}
}
