/*
 * Provides a Worker backed by a BackgroundWorker. RunWorkerAsync passes the operation to it, its
 * DoWork handler runs the base DoWork, and its completed event calls OnWorkCompleted. IsBusy
 * follows the BackgroundWorker's own busy state.
 */
using System;
using System.ComponentModel;

namespace SolraDex.AlyCE.LongOperationEngine
{
	public class WorkerBk : Worker, IDisposable
	{
		private readonly BackgroundWorker _worker;

		public WorkerBk()
		{
			_worker = new BackgroundWorker();
			_worker.DoWork += _worker_DoWork;
			_worker.RunWorkerCompleted += _worker_RunWorkerCompleted;
		}

		public override void RunWorkerAsync(LongOperation operation)
		{
			// BackgroundWorker.RunWorkerAsync throws InvalidOperationException if a previous run
			// is still busy.
			_worker.RunWorkerAsync(operation);
		}

		void _worker_DoWork(object sender, DoWorkEventArgs e)
		{
			DoWork(e.Argument as LongOperation);
		}

		void _worker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			OnWorkCompleted();
		}

		public override bool IsBusy
		{
			get { return _worker.IsBusy; }
		}

		public void Dispose()
		{
			if (_worker != null)
			{
				_worker.Dispose();
			}
		}
	}
}
