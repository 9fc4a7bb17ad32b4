using System;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.LongOperationEngine.Exceptions
{
	/// <summary>
	/// Exception oriented to bizSetup
	/// </summary>
	[Serializable]
	public class BizSetupException : ExceptionMessagesContainer
	{
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		public BizSetupException(MessageList messageList)
			: this(messageList, null)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		/// <param name="innerException"></param>
		public BizSetupException(MessageList messageList, Exception innerException)
			: base(messageList, innerException)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="exception"></param>
		public BizSetupException(Exception exception)
			: base(exception)
		{ }
	}
}
