/*
 * Runs one installation step on a BackgroundWorker, shows its state through two Visibility flags
 * and a colour, and can chain into a next step. Work and progress handlers are attached through
 * DoFase and CallBackProgress before StartFase is called. The work code receives the phase itself
 * and can mark failure through RetVal. OnCompleted shows the result, reports it through OnFaseEnd
 * and starts ContinueWith. Reset cancels a running worker, waits for it to stop and restores the
 * initial state.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Media;
using WPFSpark;
using AltaBex.InstallModule;

namespace AltaBex.InstallModule
{
    public class Fase
    {
        public int FaseId { get; set; }
        public String Descrizione { get; set; }
        /// <summary>
        /// Stato is visible while the worker runs; Esito becomes visible once it completes.
        /// </summary>
        public Visibility Stato { get; set; } = Visibility.Collapsed;
        public Visibility Esito { get; set; } = Visibility.Collapsed;
        public Fase ContinueWith { get; set; } = null;
        public Action<Fase,Exception> OnFaseEnd { get; set; }
        private readonly BackgroundWorker _bw;
        /// <summary>
        /// Success flag: starts true and is cleared by RetVal or by a worker exception; OnCompleted
        /// and Colore read it.
        /// </summary>
        private bool _retval = true;

        public Fase()
        {
            _bw = new BackgroundWorker()
            {
                WorkerReportsProgress = true,
                WorkerSupportsCancellation = true
            };
            _bw.RunWorkerCompleted += OnCompleted;
            // A no-op default lets OnCompleted call OnFaseEnd without a null check.
            OnFaseEnd = (fase,b) => { };
        }

        void OnCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            Stato = Visibility.Collapsed;
            Esito = Visibility.Visible;
            // The next phase starts only after a success. On failure the chain stops, and the
            // exception is taken from e.Error, or else from e.Result.
            if (e.Error != null)
                _retval = false;
            if (ContinueWith != null && _retval)
            {
                OnFaseEnd(this, null);
                ContinueWith.StartFase();
            } else {
                if (_retval)
                    OnFaseEnd(this, null);
                else
                    OnFaseEnd(this, e.Error ?? e.Result as Exception);
            }
        }

        public bool RetVal
        {
            set { _retval = value; }
        }
        public SolidColorBrush Colore
        {
            get
            {
                // Green after a success, red after a failure.
                if (_retval)
                    return (SolidColorBrush)(new BrushConverter().ConvertFromString("#FF2D9600"));
                else
                    return (SolidColorBrush)(new BrushConverter().ConvertFromString("#FFFF0000"));
            }
        }

        public bool StartFase()
        {
            Esito = Visibility.Collapsed;
            Stato = Visibility.Visible;
            // The phase is the DoWork argument, so the handler can set RetVal or report progress.
            _bw.RunWorkerAsync(this);
            // Returns false on every call; the outcome arrives later through OnFaseEnd.
            return false;
        }

        public ProgressChangedEventHandler CallBackProgress
        {
            // Each assignment adds another handler and keeps earlier ones, and this phase is
            // passed as sender.
            set { _bw.ProgressChanged += (s, e) => value(this, e); }
        }
        public DoWorkEventHandler DoFase
        {
            set { _bw.DoWork += value; }
        }

        public void Reset()
        {
            if (_bw.IsBusy)
            {
                _bw.CancelAsync();
                while (_bw.IsBusy)
                {
                    // Runs queued dispatcher work, such as the completion callback, while the loop
                    // waits for IsBusy to clear.
                    System.Windows.Threading.Dispatcher.CurrentDispatcher.Invoke(System.Windows.Threading.DispatcherPriority.Background, new Action(() => { }));
                    System.Threading.Thread.Sleep(100);
                }
            }
            Stato = Visibility.Collapsed;
            Esito = Visibility.Collapsed;
            RetVal = true;
        }

        public void ReportProgress(int i,StatusMessage msg)
        {
            _bw.ReportProgress(i, msg);
        }
    }
}
