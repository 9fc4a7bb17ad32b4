/*
 * Provides a Worker that runs each operation on a new thread, asking for STA and using AboveNormal
 * priority when highPriority is set. _busy is set before the thread starts and cleared in
 * OnWorkCompleted. ThreadDoWork logs any exception from DoWork as a warning and always calls
 * OnWorkCompleted.
 */
using System;
using System.Threading;

namespace SolraDex.AlyCE.LongOperationEngine
{
	public class WorkerTh : Worker
	{
		private readonly ThreadPriority _threadPriority;
		private Thread _th;
		private bool _busy;

		public WorkerTh(bool highPriority)
		{
			_threadPriority = highPriority ? ThreadPriority.AboveNormal : ThreadPriority.Normal;
		}

		public override void RunWorkerAsync(LongOperation operation)
		{
			if (_busy)
			{
				throw new Exception("Worker già in uso");
			}
			_th = new Thread(ThreadDoWork)
			          {
			              Priority = _threadPriority
			          };
			// The apartment state can only be set before Start. If the request fails, this is only
			// logged and the thread still runs.
			if (!_th.TrySetApartmentState(ApartmentState.STA))
			{
				if (Logger.IsWarnEnabled())
				{
					Logger.Warn("TrySetApartmentState(ApartmentState.STA) failed: GetApartmentState => '{0}'", _th.GetApartmentState());
				}
			}
			_busy = true;
			_th.Start(operation);
		}

		private void ThreadDoWork(object argument)
		{
			try
			{
				DoWork(argument as LongOperation);
			}
			catch (Exception ex)
			{
				if (Logger.IsWarnEnabled())
				{
					Logger.Warn("threadDoWork exception", ex);
				}
			}
			finally
			{
				// Runs whether DoWork succeeded or threw, so _busy is cleared and the coordinator
				// is signalled in every case.
				OnWorkCompleted();
			}
		}

		protected override void OnWorkCompleted()
		{
			_busy = false;
			base.OnWorkCompleted();
		}

		public override bool IsBusy
		{
			get { return _busy; }
		}
	}
}
