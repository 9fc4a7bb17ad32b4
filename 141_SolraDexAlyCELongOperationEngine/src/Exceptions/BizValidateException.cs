using System;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.LongOperationEngine.Exceptions
{
	/// <summary>
	/// Exception oriented to bizValidate
	/// </summary>
	[Serializable]
	public class BizValidateException : ExceptionMessagesContainer
	{
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		public BizValidateException(MessageList messageList)
			: this(messageList, null)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		/// <param name="innerException"></param>
		public BizValidateException(MessageList messageList, Exception innerException)
			: base(messageList, innerException)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="exception"></param>
		public BizValidateException(Exception exception)
			: base(exception)
		{ }
	}
}
