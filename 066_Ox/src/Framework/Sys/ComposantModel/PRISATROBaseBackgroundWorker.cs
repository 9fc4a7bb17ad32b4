// Written from the callers in this part (the original file is missing): the background worker
// base of the framework. Work runs on its own thread; progress and completion are posted back
// through an AsyncOperation that derived workers may supply.
using System;
using System.ComponentModel;
using System.Threading;
using Ox.Framework.Sys.RegisterClasse.Classes;

namespace Ox.Framework.Sys.ComposantModel
{
    public interface IITCBackgroundWorker
    {
        bool CancellationPending { get; }
        void ReportProgress(int percentProgress);
        void ReportProgress(int percentProgress, object userState);
        bool Join(int millisecondsTimeOut);
        void Join();
    }

    [ToolboxItem(false), DefaultEvent("DoWork"), NoRegisterType, Serializable]
    public class PRISATROBaseBackgroundWorker : PRISATROComponent
    {
        [NonSerialized]
        private AsyncOperation asyncOperation;
        [NonSerialized]
        private Thread thread;
        [NonSerialized]
        private readonly ManualResetEvent done = new ManualResetEvent(true);
        private bool isBusy;
        private bool cancellationPending;
        private bool workerReportsProgress;
        private bool workerSupportsCancellation;
        private bool enabled = true;

        public event DoWorkEventHandler DoWork;
        public event ProgressChangedEventHandler ProgressChanged;
        public event RunWorkerCompletedEventHandler RunWorkerCompleted;

        [Browsable(false)]
        public bool IsBusy
        {
            get { return isBusy; }
        }

        [Browsable(false)]
        public bool CancellationPending
        {
            get { return cancellationPending; }
        }

        [DefaultValue(true)]
        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; }
        }

        [DefaultValue(false)]
        public bool WorkerReportsProgress
        {
            get { return workerReportsProgress; }
            set { workerReportsProgress = value; }
        }

        [DefaultValue(false)]
        public bool WorkerSupportsCancellation
        {
            get { return workerSupportsCancellation; }
            set { workerSupportsCancellation = value; }
        }

        /// <summary>The operation that carries the events back to the caller's context.</summary>
        protected virtual AsyncOperation NewAsyncOperation(object userSuppliedState)
        {
            return AsyncOperationManager.CreateOperation(userSuppliedState);
        }

        public virtual void RunWorkerAsync(object argument)
        {
            if (isBusy)
                throw new InvalidOperationException("The worker is busy.");
            isBusy = true;
            cancellationPending = false;
            done.Reset();
            asyncOperation = NewAsyncOperation(null);
            thread = new Thread(WorkerThreadStart);
            thread.IsBackground = true;
            thread.Start(argument);
        }

        public void CancelAsync()
        {
            if (!workerSupportsCancellation)
                throw new InvalidOperationException("The worker does not support cancellation.");
            cancellationPending = true;
        }

        public void ReportProgress(int percentProgress)
        {
            ReportProgress(percentProgress, null);
        }

        public void ReportProgress(int percentProgress, object userState)
        {
            if (!workerReportsProgress)
                throw new InvalidOperationException("The worker does not report progress.");
            ProgressChangedEventArgs args = new ProgressChangedEventArgs(percentProgress, userState);
            if (asyncOperation != null)
                asyncOperation.Post(delegate(object a) { OnProgressChanged((ProgressChangedEventArgs)a); }, args);
            else
                OnProgressChanged(args);
        }

        /// <summary>Waits for the end of the work, completion event included.</summary>
        public bool Join(int millisecondsTimeOut)
        {
            return done.WaitOne(millisecondsTimeOut);
        }

        public void Join()
        {
            done.WaitOne();
        }

        protected virtual void OnDoWork(DoWorkEventArgs e)
        {
            DoWorkEventHandler handler = DoWork;
            if (handler != null)
                handler(this, e);
        }

        protected virtual void OnProgressChanged(ProgressChangedEventArgs e)
        {
            ProgressChangedEventHandler handler = ProgressChanged;
            if (handler != null)
                handler(this, e);
        }

        protected virtual void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
        {
            RunWorkerCompletedEventHandler handler = RunWorkerCompleted;
            if (handler != null)
                handler(this, e);
        }

        private void WorkerThreadStart(object argument)
        {
            object result = null;
            Exception error = null;
            bool cancelled = false;
            try
            {
                DoWorkEventArgs e = new DoWorkEventArgs(argument);
                OnDoWork(e);
                if (e.Cancel)
                    cancelled = true;
                else
                    result = e.Result;
            }
            catch (Exception ex)
            {
                error = ex;
            }
            RunWorkerCompletedEventArgs completed = new RunWorkerCompletedEventArgs(result, error, cancelled);
            AsyncOperation operation = asyncOperation;
            asyncOperation = null;
            if (operation != null)
                operation.PostOperationCompleted(Complete, completed);
            else
                Complete(completed);
        }

        private void Complete(object args)
        {
            try
            {
                isBusy = false;
                OnRunWorkerCompleted((RunWorkerCompletedEventArgs)args);
            }
            finally
            {
                done.Set();
            }
        }
    }
}
