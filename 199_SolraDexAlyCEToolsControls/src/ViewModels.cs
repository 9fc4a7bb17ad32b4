using System;
using System.ComponentModel;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Input;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.Tools.Controls.Messaging;

namespace SolraDex.AlyCE.Tools.Controls.ViewModels
{
    /// <summary>
    /// Base of the editor's view models: property-change notification, the loading and error state
    /// (sent on to every status listener, such as the main view model's status bar) and the size a
    /// dialog showing the view model asks for.
    /// </summary>
    public abstract class BaseViewModel : INotifyPropertyChanged, IStatusListener
    {
        private bool _isLoading;
        private string _loadingDescription = string.Empty;
        private bool _isError;
        private string _errorDescription = string.Empty;
        private double _minHeight;
        private double _minWidth;

        protected BaseViewModel()
        {
            StatusMessenger.Register(this);
        }

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged(string propertyName)
        {
            var handler = PropertyChanged;
            if (handler != null) handler(this, new PropertyChangedEventArgs(propertyName));
        }

        public bool IsLoading
        {
            get { return _isLoading; }
            set { _isLoading = value; OnPropertyChanged("IsLoading"); }
        }

        public string LoadingDescription
        {
            get { return _loadingDescription; }
            set { _loadingDescription = value; OnPropertyChanged("LoadingDescription"); }
        }

        public bool IsError
        {
            get { return _isError; }
            set { _isError = value; OnPropertyChanged("IsError"); }
        }

        public string ErrorDescription
        {
            get { return _errorDescription; }
            set { _errorDescription = value; OnPropertyChanged("ErrorDescription"); }
        }

        /// <summary>Smallest height of the dialog that shows this view model.</summary>
        public double MinHeight
        {
            get { return _minHeight; }
            set { _minHeight = value; OnPropertyChanged("MinHeight"); }
        }

        /// <summary>Smallest width of the dialog that shows this view model.</summary>
        public double MinWidth
        {
            get { return _minWidth; }
            set { _minWidth = value; OnPropertyChanged("MinWidth"); }
        }

        /// <summary>Marks a long operation as running, with its text.</summary>
        protected void SetLoading(string message)
        {
            IsLoading = true;
            LoadingDescription = message ?? string.Empty;
            StatusMessenger.Send(new WorkingNotificationMessage(true, LoadingDescription));
        }

        /// <summary>Marks the long operation as ended.</summary>
        protected void ResetLoading()
        {
            IsLoading = false;
            LoadingDescription = string.Empty;
            StatusMessenger.Send(new WorkingNotificationMessage(false, string.Empty));
        }

        /// <summary>Shows an error.</summary>
        protected void SetError(string message)
        {
            IsError = true;
            ErrorDescription = message ?? string.Empty;
            StatusMessenger.Send(new ErrorNotificationMessage(ErrorDescription));
        }

        /// <summary>Clears the error.</summary>
        protected void ResetError()
        {
            IsError = false;
            ErrorDescription = string.Empty;
            StatusMessenger.Send(new ErrorNotificationMessage(string.Empty));
        }

        void IStatusListener.OnWorkingStatus(WorkingNotificationMessage message)
        {
            WorkingStatusUpdated(message);
        }

        void IStatusListener.OnErrorStatus(ErrorNotificationMessage message)
        {
            ErrorStatusUpdated(message);
        }

        /// <summary>Called for every working notification of any view model.</summary>
        protected virtual void WorkingStatusUpdated(WorkingNotificationMessage message)
        {
        }

        /// <summary>Called for every error notification of any view model.</summary>
        protected virtual void ErrorStatusUpdated(ErrorNotificationMessage message)
        {
        }
    }

    /// <summary>
    /// View model of a dialog: it tells its owner when it is confirmed (OK), cancelled, or when a
    /// choice was made directly (a double click on a row), and whether it can be confirmed.
    /// </summary>
    public abstract class SelectorEventsViewModel : BaseViewModel
    {
        private DelegateCommand _okCommand;
        private DelegateCommand _cancelCommand;

        public event EventHandler OnCommandOkEvent;
        public event EventHandler OnCommandCancelEvent;
        public event EventHandler OnSelectionDoneEvent;

        public virtual bool CanConfirm()
        {
            return true;
        }

        public ICommand OkCommand
        {
            get { return _okCommand ?? (_okCommand = new DelegateCommand(ConfirmCommand, CanConfirm)); }
        }

        public ICommand CancelCommand
        {
            get { return _cancelCommand ?? (_cancelCommand = new DelegateCommand(CancelDialog)); }
        }

        /// <summary>Confirms the dialog when it can be confirmed.</summary>
        public void ConfirmCommand()
        {
            if (CanConfirm() && OnCommandOkEvent != null) OnCommandOkEvent(this, EventArgs.Empty);
        }

        public void CancelDialog()
        {
            if (OnCommandCancelEvent != null) OnCommandCancelEvent(this, EventArgs.Empty);
        }

        /// <summary>A choice was made directly in the list.</summary>
        public void SelectionDone()
        {
            if (CanConfirm() && OnSelectionDoneEvent != null) OnSelectionDoneEvent(this, EventArgs.Empty);
        }
    }

    /// <summary>View model of a dialog that is confirmed or cancelled.</summary>
    public abstract class SimpleSelectorViewModel : SelectorEventsViewModel
    {
    }

    /// <summary>Runs an asynchronous method to its end on the calling thread's behalf.</summary>
    public static class AsyncHelper
    {
        /// <summary>
        /// Waits for the task without the caller's synchronization context, so continuations run on
        /// the thread pool and a UI thread that waits cannot block them. Exceptions come out as
        /// thrown.
        /// </summary>
        public static void RunSync(Func<Task> func)
        {
            var previous = SynchronizationContext.Current;
            try
            {
                SynchronizationContext.SetSynchronizationContext(null);
                func().GetAwaiter().GetResult();
            }
            finally
            {
                SynchronizationContext.SetSynchronizationContext(previous);
            }
        }
    }
}
