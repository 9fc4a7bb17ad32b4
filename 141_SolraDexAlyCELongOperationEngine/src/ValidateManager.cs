/*
 * Decides whether a long operation may run, as a lazily created singleton. It first checks
 * exclusivity against the operations that the repository reports as executing under the same biz
 * name. Only then does it build the biz through LongOperationBizFactory and run the biz's own
 * validation. Validity is read from the current server session's message bag.
 */
using System;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.LongOperationEngine.Biz;
using SolraDex.AlyCE.LongOperationEngine.Dal;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
	internal class ValidateManager
	{
		#region singleton
		private static ValidateManager _current;

		internal static ValidateManager Current
		{
			get
			{
				if (_current == null)
				{
					lock (Lock)
					{
						if (_current == null)
						{
							_current = new ValidateManager();
						}
					}
				}
				return _current;
			}
		}
		#endregion
		
		#region mutex
		private static readonly object Lock = new object();
		#endregion

		#region logger
		static readonly ILogManager Logger = FrameworkServices.Logger;
		#endregion
		
		private ValidateManager()
		{
		}

		#region internal
		internal bool IsLongOperationValid(LongOperation operationToValidate)
		{
			// Returns early, so no biz is built for an operation blocked by exclusivity.
			if (!CheckExclusiveExecution(operationToValidate))
			{
				return false;
			}

			ILongOperationBiz preparedBiz;
			try
			{
				ILongOperationBizFactory factory = new LongOperationBizFactory();
				preparedBiz = factory.Create(operationToValidate);
			}
			catch (Exception ex)
			{
				Logger.Error("IsLongOperationValid prepare biz exception", ex);
				throw;
			}
			return IsLongOperationValid(preparedBiz);
		}

		/// <summary>
		/// Examples: an exclusive request with one executing operation of the same name gives
		/// false. A normal request gives false if any executing operation of that name is
		/// exclusive, and true otherwise, including when none are executing.
		/// </summary>
		bool CheckExclusiveExecution(LongOperation operationToValidate)
		{
			try
			{
				var bizName = operationToValidate.BizName;
			    var executingOperations = Repository.Current.GetExecutingOperations(bizName);
			    if (operationToValidate.IsExclusiveExecutionRequest)
			    {
			        return executingOperations.Count <= 0;
			    }

			    foreach (var executingOperation in executingOperations)
				{
					if (executingOperation.IsExclusiveExecutionRequest)
					{
						return false;
					}
				}

				return true;
			}
			catch (Exception ex)
			{
				Logger.Error("CheckExclusiveExecution exception", ex);
				throw;
			}
		}

		internal bool IsLongOperationValid(ILongOperationBiz currentBiz)
		{
			try
			{
				currentBiz.InternalTryValidate();
				// Validity means the session's message bag holds no errors after
				// InternalTryValidate. Errors already in the bag from earlier steps in the same
				// session also make this false.
				return !ServerSession.Current.MessageBag.ContainsErrors;
			}
			catch (Exception ex)
			{
				Logger.Error("IsLongOperationValid InternalTryValidate biz exception", ex);
				throw;
			}
		}
		#endregion
	}
}
