using System;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.LongOperationEngine.Exceptions
{
	/// <summary>
	/// Exception of workingPool initialization
	/// </summary>
	[Serializable]
	public class WorkingPoolInitializeException : ExceptionMessagesContainer
	{
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		public WorkingPoolInitializeException(MessageList messageList)
			:this(messageList,null)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="messageList"></param>
		/// <param name="innerException"></param>
		public WorkingPoolInitializeException(MessageList messageList,Exception innerException)
			:base(messageList,innerException)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="exception"></param>
		public WorkingPoolInitializeException(Exception exception)
			: base(exception)
		{ }
	}
}
