/*
 * Keeps the stored state of long operations, read and written through Repository.Current, as a
 * lazily created singleton. Public readers return info or status for an id. Internal writers, used
 * by Worker, change an operation's executing status and result, stamp its start and end times and
 * persist them with FastStatusUpdate. They also set or clear the reservation flag and persist it
 * with FastReserveUpdate. Status writes turn any failure into SettingStatusException, while
 * reservation writes return false instead of throwing.
 */
using System;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.LongOperationEngine.Exceptions;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
	public class StatusManager
	{
		#region singleton
		private static StatusManager _current;

		/// <summary>
		/// Double-checked locking: the first null test keeps normal reads free of the lock. The
		/// second test, made inside the lock, stops two threads that both saw null from creating
		/// two instances.
		/// </summary>
		public static StatusManager Current
		{
			get
			{
				if (_current == null)
				{
					lock (Lock)
					{
						if (_current == null)
						{
							_current = new StatusManager();
						}
					}
				}
				return _current;
			}
		}
		#endregion

		#region mutex
		static private readonly object Lock = new object();
		#endregion

		#region logger
		static readonly ILogManager Logger = FrameworkServices.Logger;
		#endregion

		private StatusManager()
		{
		}

		#region public
		public LongOperationInfo GetOperationInfo(LongOperationId operationId)
		{
		    if (operationId == null)
			{
				throw new ArgumentNullException("operationId");
            }

            LongOperation longOperation = Repository.Current.Read(operationId);
            if (longOperation == null)
            {
                // An id with no stored operation gives null rather than an exception.
                return null;
            }

            return longOperation.GetLongOperationInfo();
		}

		public ExecutingStatus GetOperationStatus(LongOperationId operationId)
		{
		    if (operationId == null)
			{
				throw new ArgumentNullException("operationId");
			}

		    return Repository.Current.GetOperationStatus(operationId);
		}
		#endregion

		#region internal
		#region not fail if exception
		internal void SetStatus(ref LongOperation operation, ExecutingStatus newStatus)
		{
			if (operation == null)
			{
				throw new ArgumentNullException("operation");
			}
			// Keeps the operation's current result and does not force the status, so the status
			// only moves forward.
			SetStatus(ref operation, newStatus, operation.OperationResult, false, null);
		}

		internal void SetStatus(ref LongOperation operation,
								ExecutingStatus executingStatus,
								OperationResult operationResult,
								bool overwriteExistingStatus, Exception err)
		{
			if (operation == null)
			{
				throw new ArgumentNullException("operation");
			}
			try
			{
				// *** executing status ***
				if (overwriteExistingStatus || operation.ExecutingStatus < executingStatus)
				{
					operation.ExecutingStatus = executingStatus;
				}

				// The timestamps follow the resulting status, not the requested one. Every call
				// that leaves the status at Pending or Finished stamps the time again, so a
				// repeated Finished write moves EndedTime.
				if (operation.ExecutingStatus == ExecutingStatus.Pending)
				{
					operation.StartedTime = DateTime.Now;
				}

				if (operation.ExecutingStatus == ExecutingStatus.Finished)
				{
					operation.EndedTime = DateTime.Now;
				}

				// *** result ***
				if (overwriteExistingStatus || operation.OperationResult < operationResult)
				{
					operation.OperationResult = operationResult;
				}

                // The in-memory changes are made before this call, so if persisting fails the
                // passed operation already holds the new values.
                Repository.Current.FastStatusUpdate(operation);
			}
			catch (Exception e)
			{
				if (Logger.IsErrorEnabled())
				{
					Logger.Error("SetStatus exception", err);
				}
				// Any failure in the steps above reaches the caller as SettingStatusException
				// wrapping the cause.
				throw new SettingStatusException(e);
			}
		}
		#endregion

		#region fail if exception
		internal bool TryReserveOperation(ref LongOperation operation)
		{
			if (operation == null)
			{
				throw new ArgumentNullException("operation");
			}
			try
			{
				// The flag is set before persisting, so on a failed update the in-memory operation
				// stays marked reserved while false is returned.
				operation.IsReserved = true;
                Repository.Current.FastReserveUpdate(operation);
				return true;
			}
			catch (Exception ex)
			{
                // QUESTO ERRORE VIENE IGNORATO: N.B: CLIENT FROM BUSY WAIT AND RETRY

				if (Logger.IsWarnEnabled())
				{
					Logger.Warn("TryReserveOperation exception: reserve failed (error ignored)", ex.Message);
				}
				return false;
			}
		}

        internal bool TryReleaseOperation(ref LongOperation operation)
		{
			if (operation == null)
            {
	            throw new ArgumentNullException("operation");
            }
            try
			{
				// Mirrors TryReserveOperation: the flag is cleared in memory even when persisting
				// it fails.
				operation.IsReserved = false;
			    Repository.Current.FastReserveUpdate(operation);
				return true;
			}
			catch (Exception ex)
            {
                // QUESTO ERRORE VIENE IGNORATO: N.B: CLIENT FROM BUSY WAIT AND RETRY

				if (Logger.IsWarnEnabled())
				{
					Logger.Warn("TryReleaseOperation exception: release failed (error ignored)", ex.Message);
				}
				return false;
			}
		}
		#endregion
		#endregion
	}
}
