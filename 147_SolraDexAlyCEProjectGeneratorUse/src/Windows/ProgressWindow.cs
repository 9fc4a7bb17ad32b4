/*
 * Runs a generation workflow when the window is shown and mirrors each output message into a rich
 * text document and a log4net logger. Before awaiting the workflow invoker, which receives this
 * window as its output manager, it sets the taskbar progress to indeterminate and hides the main
 * window's notify icon; afterwards it restores both and sets OperationCompleted. Until that flag
 * is set, closing is cancelled. Inform posts every document change to the synchronization context
 * captured in the constructor. Auto-scrolling to the end pauses while the mouse is over the
 * document.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Composition;
using System.Linq;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shell;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Commands;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Helpers;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Services;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows.Infrastructure;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Workflow;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows
{
    [Export, PartCreationPolicy(CreationPolicy.NonShared)]
    public partial class ProgressWindow : BaseWindow, INotifyPropertyChanged, IOutputManager
    {
        private readonly log4net.ILog _log = log4net.LogManager.GetLogger("UiLog");
        private readonly ApplicationWindow _currentMainWindow;
        private readonly ScrollViewer _scrollViewer;
        private bool _operationCompleted;
        /// <summary>
        /// Paragraph that all message runs are appended to; it is assigned inside a posted
        /// callback, not on the calling thread.
        /// </summary>
        private Paragraph _paragraph;
        private Visibility _progressVisibility;
        private readonly SynchronizationContext _synCtx;
        /// <summary>
        /// True while the mouse is outside the document, so new output scrolls into view.
        /// </summary>
        private bool _isScrollRtb = true;

        internal string ProgressTitle
        {
            set
            {
                // A null title is ignored and the previous text stays.
                if (value != null)
                {
                    tbProgressTitle.Text = value;
                    OnPropertyChanged();
                }
            }
        }

        [ImportingConstructor]
        public ProgressWindow(TaskBarService service)
        {
            InitializeComponent();
            DataContext = this;
            TaskBarSrv = service;
            CopyCommand = new DelegateCommand(ExecuteCopy);
            CloseCommand = new DelegateCommand(ExecuteClose);
            StopCommand = new DelegateCommand(ExecuteStop);
            ProgressVisibility = Visibility.Visible;
            // The application's main window has to be an ApplicationWindow, since the next line
            // calls it without a null check.
            _currentMainWindow = System.Windows.Application.Current.MainWindow as ApplicationWindow;
            _currentMainWindow.SetNotifyIconVisibility(false);
            // Inform posts through this context without a null check, so the window has to be
            // constructed on a thread that has one, such as the UI thread.
            _synCtx = SynchronizationContext.Current;
            // The first ScrollViewer inside the viewer's visual tree is kept for the scroll-to-end
            // calls.
            _scrollViewer = GetDescendantByType(viewer, typeof(ScrollViewer)) as ScrollViewer;
        }

        public bool IsVerbose { get; set; }

        public Visibility ProgressVisibility
        {
            get { return _progressVisibility; }
            set
            {
                if (_progressVisibility != value)
                {
                    _progressVisibility = value;
                    OnPropertyChanged();
                }
            }
        }

        public bool OperationCompleted
        {
            get { return _operationCompleted; }
            set
            {
                if (_operationCompleted != value)
                {
                    _operationCompleted = value;
                    OnPropertyChanged();
                    // These run on any change of the flag; starting from false, only the switch to
                    // true reaches them.
                    ProgressVisibility = Visibility.Collapsed;
                    tbProgressTitle.Text = Properties.Resources.OperationCompleted;
                }
            }
        }

        public IWorkflowInvoker WorkflowInvoker { get; set; }

        public TaskBarService TaskBarSrv { get; set; }
        public ICommand CloseCommand { get; private set; }
        public ICommand CopyCommand { get; private set; }
        public ICommand StopCommand { get; private set; }

        public event PropertyChangedEventHandler PropertyChanged;

        public void Inform(string message, PriorityLevel priority)
        {
            var showWhenVerbose = priority == PriorityLevel.Debug && IsVerbose;
            // isDebug is read only in the Debug case, where it equals showWhenVerbose. Example:
            // Debug with IsVerbose false is logged but not shown.
            var isDebug = showWhenVerbose || priority >= PriorityLevel.Information;

            // The check runs on the caller's thread while the assignment is posted, so several
            // calls may queue initializers. A later one finds a block already present and reuses
            // it, so no extra paragraph is added. Posts run in order, so the paragraph exists
            // before the runs queued after it.
            if (_paragraph == null)
            {
                _synCtx.Post(o => {
                    if (doc.Blocks.Any()) _paragraph = (Paragraph) doc.Blocks.LastOrDefault();
                    else
                    {
                        _paragraph = new Paragraph();
                        doc.Blocks.Add(_paragraph);
                    }
                }, null);
               
            }

            // Gives output such as "14:03:07,042 : text". Embedded newlines are removed so each
            // message stays on one line; BuildRun adds exactly one.
            message = string.Format("{0} : {1}", DateTime.Now.ToString("HH:mm:ss,fff"), message).Replace(Environment.NewLine, "");

            switch (priority)
            {
                case PriorityLevel.Debug:
                    if (isDebug)
                    {
                        _synCtx.Post(o => _paragraph.Inlines.Add(BuildRun(message)), null);
                    }
                    _log.Debug(message);
                    break;
                case PriorityLevel.Information:
                    _synCtx.Post(o => _paragraph.Inlines.Add(BuildRun(message)), null);
                    _log.Info(message);
                    break;
                case PriorityLevel.Warning:
                    _synCtx.Post(o => _paragraph.Inlines.Add(BuildRun(message, Brushes.Yellow)), null);
                    _log.Warn(message);
                    break;
                case PriorityLevel.Error:
                    _synCtx.Post(o => _paragraph.Inlines.Add(BuildRun(message, Brushes.Red)), null);
                    _log.Error(message);
                    break;
                default:
                    // By this point, an unknown priority may already have queued the paragraph
                    // setup.
                    throw new ArgumentOutOfRangeException("priority");
            }
            // Posted after the append, so the scroll happens once the new run is in the document.
            if (_isScrollRtb)_synCtx.Post(o => _scrollViewer.ScrollToEnd(), null);
        }

        private void ExecuteStop(object obj)
        {
            WorkflowInvoker.AbortWorkflow();
        }

        private void ExecuteCopy(object obj)
        {
            // Copies only the plain text, so the colours are lost.
            TextRange documentRange = new TextRange(doc.ContentStart, doc.ContentEnd);
            Clipboard.SetData(DataFormats.Text, documentRange.Text);
            var sucess = FocusManager.GetFocusScope(copyBtn);
            // Clears focus from the copy button after the copy.
            FocusManager.SetFocusedElement(sucess, null);
            Keyboard.ClearFocus();
        }

        private void ExecuteClose(object obj)
        {
            Close();
        }

        protected override async void OnWindowShow()
        {
            OnBeforeGeneration();
            // The continuation resumes on the captured UI context, so the steps after the await
            // may touch the window. If the task faults, they are skipped and the exception
            // surfaces from this async void method.
            await WorkflowInvoker.StartGenerationAsync(this);
            OnAfterGeneration();
            if (_isScrollRtb)
            {
                _scrollViewer.ScrollToEnd();
            }
        }

        private void OnAfterGeneration()
        {
            TaskBarSrv.SetProgressAnimation(TaskbarItemProgressState.None);
            _currentMainWindow.SetNotifyIconVisibility(true);
            OperationCompleted = true;
        }

        private void OnBeforeGeneration()
        {
            TaskBarSrv.SetProgressAnimation(TaskbarItemProgressState.Indeterminate);
            _currentMainWindow.SetNotifyIconVisibility(false);
            OperationCompleted = false;
        }

        private Run BuildRun(string message, Brush foreGround = null)
        {
            // Runs without a colour default to white; the trailing newline separates consecutive
            // runs inside the single paragraph.
            return new Run(string.Format("{0}{1}", message, Environment.NewLine)) { Foreground = foreGround ?? Brushes.White };
        }

        protected override void OnClosing(CancelEventArgs e)
        {
            base.OnClosing(e);
            // Both the close command and the title bar are refused until generation has finished.
            if (!_operationCompleted) e.Cancel = true;
        }

        private void OnPropertyChanged([System.Runtime.CompilerServices.CallerMemberName] string propertyName = "")
        {
            // The handler is copied to a local so that an unsubscribe between the check and the
            // call cannot leave it null.
            var handler = PropertyChanged;
            if (handler != null) handler(this, new PropertyChangedEventArgs(propertyName));
        }

        private void ProgressWindow_Loaded(object sender, RoutedEventArgs e)
        {
            // Hooked on load so that hovering the document toggles the auto-scroll flag.
            doc.MouseEnter += Rtb_MouseEnter;
            doc.MouseLeave += Rtb_MouseLeave;
        }

        private void Rtb_MouseLeave(object sender, MouseEventArgs e)
        {
            _isScrollRtb = true;
        }

        private void Rtb_MouseEnter(object sender, MouseEventArgs e)
        {
            _isScrollRtb = false;
        }

        /// <summary>
        /// Depth-first search that returns the first element, in visit order, whose type matches
        /// exactly; subclasses do not match. ApplyTemplate is called so that templated children
        /// exist before the window is shown, which lets the constructor find the ScrollViewer.
        /// </summary>
        private Visual GetDescendantByType(Visual element, Type type)
        {
            if (element == null)
                return null;
            if (element.GetType() == type)
                return element;
            Visual foundElement = null;
            if (element is FrameworkElement)
                (element as FrameworkElement).ApplyTemplate();
            for (int i = 0; i < VisualTreeHelper.GetChildrenCount(element); i++)
            {
                var visual = VisualTreeHelper.GetChild(element, i) as Visual;
                foundElement = GetDescendantByType(visual, type);
                if (foundElement != null)
                {
                    break;
                }
            }
            return foundElement;
        }
    }
}
