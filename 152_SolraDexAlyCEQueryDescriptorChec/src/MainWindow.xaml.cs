/*
 * Hosts the checker's main window, and the window is also the output sink and the run settings for
 * the check. The constructor fills the connection list from the ConnectionInfoCollection
 * configuration section, picks the first entry and turns on both check kinds, which sets the
 * matching CheckConfiguration flags. A click runs CheckerFactory.Check on a BackgroundWorker with
 * this window as the IHandleExecutor. The checker reads Connection, IncludeStackTrace and
 * CheckConfiguration from here and writes back through Inform and OnReportProgressChanged. Inform
 * can be called from the worker thread, so each change to the log document is posted to the
 * synchronization context captured on the UI thread.
 */
using System.Collections.Generic;
using System.Configuration;
using System.Threading;
using System.Windows;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Services.Container;
using System;
using System.ComponentModel;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Linq;
using System.Windows.Media;

namespace SolraDex.AlyCE.QueryDescriptorChecker
{
    /// <summary>
    /// Interaction logic for MainWindow.xaml
    /// </summary>
    public partial class MainWindow : IOutputManager,IHandleExecutor
    {
        /// <summary>
        /// Captured in the constructor on the UI thread. Inform posts its document and scroll
        /// changes through it, so calls from the background worker touch the controls only on that
        /// thread.
        /// </summary>
        private readonly SynchronizationContext _synCtx;

        /// <summary>
        /// Scroll viewer found inside the viewer control's template. Inform scrolls it to the end
        /// after a message.
        /// </summary>
        private readonly ScrollViewer _scrollViewer;

        /// <summary>
        /// When true, each Inform call also posts a scroll to the end so the newest message stays
        /// in view.
        /// </summary>
        private bool _isScrollRtb = true;

        /// <summary>
        /// Paragraph that receives one Run per message. It is set on the UI thread when Inform
        /// finds it null, either by reusing the document's last block or by adding a new paragraph.
        /// </summary>
        private Paragraph _paragraph;
        private string _connection;        
        private IList<string> _connections;
        private string _progressPercentage;
        private double _progress;
        private bool _isCheckExecutionChecked;
        private bool _isCheckPropertyKeyChecked;
        private bool _includeStackTrace = false;
        ICommand _clickCommand;
        bool _canExecute;
        /// <summary>
        /// Each Execute call replaces this worker with a new one.
        /// </summary>
        private BackgroundWorker backgroundWorker = null;
       
        /// <summary>
        /// Default constructor
        /// </summary>
        public MainWindow()
        {
            InitializeComponent();
            DataContext = this;
            _canExecute = true;
            // The window cannot start without the ConnectionInfoCollection section holding at
            // least one entry. Each entry adds its ConnectionType string, and the first one
            // becomes the selected Connection.
            var section = ConfigurationManager.GetSection("ConnectionInfoCollection") as ConnectionInfoSection;
            if (section == null) throw new InvalidOperationException("ConnectionInfoCollection");

            var coll = section.Connections;
            if (coll == null || coll.Count == 0) throw new InvalidOperationException("Expected al least a connection");

            IList<string> connections = new List<string>();
            foreach (ConnectionInfoElement element in coll) connections.Add(element.ConnectionType);

            Connections = connections;
            Connection = Connections[0];
            ProgressPercentage = "0%";

            // Both backing fields start false, so these assignments pass the setters' equality
            // check. They set the CheckExecute and CheckPropertyKey bits in CheckConfiguration, so
            // both checks are on by default.
            IsCheckExecutionChecked = true;
            IsCheckPropertyKeyChecked = true;
            // Must be read here, while still on the UI thread, so the worker can post back to it
            // later.
            _synCtx = SynchronizationContext.Current;
            // The search applies templates as it goes, so the inner ScrollViewer is created and
            // found even before the window is shown.
            _scrollViewer = (ScrollViewer) GetDescendantByType(viewer, typeof(ScrollViewer));
        }

        public string Connection
        {
            get { return _connection; }
            set
            {
                // Each setter raises PropertyChanged only when the value changes, so repeated
                // assignments of the same value do not refresh bound controls.
                if (_connection == value) return;
                _connection = value;
                OnPropertyChanged("Connection");
            }
        }      

        public IList<string> Connections
        {
            get { return _connections; }
            set
            {
                // For a List this is a reference comparison, so assigning a new list with the same
                // items still raises the change.
                if (Equals(_connections, value))
                    return;
                _connections = value;
                OnPropertyChanged("Connections");
            }
        }

        public bool IncludeStackTrace
        {
            get { return _includeStackTrace; }
            set
            {
                if (_includeStackTrace == value)
                    return;
                _includeStackTrace = value;
                OnPropertyChanged("IncludeStackTrace"); 
            }        
        }

        /// <summary>
        /// Gives the checker this window as its output manager.
        /// </summary>
        public IOutputManager Output
        {
            get { return this; }
        }

        /// <summary>
        /// Bit flags that CheckerFactory.Check reads to decide which phases run. The two check-box
        /// properties below add or remove their bit.
        /// </summary>
        public CheckType CheckConfiguration { get; set; }

        public string ProgressPercentage
        {
            get { return _progressPercentage; }
            set
            {
                if (_progressPercentage == value) return;
                _progressPercentage = value;
                OnPropertyChanged("ProgressPercentage");
            }
        }

        public double Progress
        {
            get { return _progress; }
            set
            {
                if (_progress == value) return;
                _progress = value;
                OnPropertyChanged("Progress");
            }
        }

        public bool IsCheckExecutionChecked
        {
            get { return _isCheckExecutionChecked; }
            set
            {
                if (_isCheckExecutionChecked == value)
                    return;
                _isCheckExecutionChecked = value;
                // Example: with both bits set, unchecking clears only CheckExecute, so only the
                // property key phase runs.
                if (!_isCheckExecutionChecked)
                    CheckConfiguration &= ~CheckType.CheckExecute;
                else CheckConfiguration |= CheckType.CheckExecute;
                OnPropertyChanged("IsCheckExecutionChecked");
            }
        }

        public bool IsCheckPropertyKeyChecked
        {
            get { return _isCheckPropertyKeyChecked; }
            set
            {
                if (_isCheckPropertyKeyChecked == value)
                    return;
                _isCheckPropertyKeyChecked = value;
                if (!_isCheckPropertyKeyChecked)
                    CheckConfiguration &= ~CheckType.CheckPropertyKey;
                else CheckConfiguration |= CheckType.CheckPropertyKey;
                OnPropertyChanged("IsCheckPropertyKeyChecked");
            }        
        }       

        public ICommand ClickCommand
        {
            get
            {
                // The command is created once, on first read. It receives the value _canExecute
                // has at that moment; because a bool is copied, later changes to the field do not
                // reach it.
                return _clickCommand ?? (_clickCommand = new CommandHandler(()=> Execute(), _canExecute));
            }
        }      

        /// <summary>
        /// Each call builds a fresh BackgroundWorker, so the check runs off the UI thread and the
        /// window keeps responding while CheckerFactory.Check works through the queries and
        /// property keys.
        /// </summary>
        public void Execute()
        {
            backgroundWorker = new BackgroundWorker()
            {
                WorkerReportsProgress = true,
                WorkerSupportsCancellation = true
            };
            backgroundWorker.DoWork += backgroundWorker_DoWork;
            backgroundWorker.RunWorkerCompleted += backgroundWorker_RunWorkerCompleted;
            backgroundWorker.RunWorkerAsync();
        }

        /// <summary>
        /// Runs on a thread-pool thread. An exception that escapes Check reaches RunWorkerCompleted
        /// as e.Error.
        /// </summary>
        void backgroundWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            CheckerFactory.Check(this);
        }

        /// <summary>
        /// Event to track the progress
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="args"></param>
        public void OnReportProgressChanged(object sender, ReportProgressEventArgs args)
        {
            // Formats the integer progress for the label and stores it for the bar. For example, a
            // progress of 40 gives ProgressPercentage "40%" and Progress 40.
            if (args == null) throw new ArgumentNullException("args");
            var progress = args.Progress;
            ProgressPercentage = string.Format("{0}%", progress);
            Progress = progress;
        }

        private void backgroundWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // Writes one closing line for the run: a cancellation at Info, an escaped exception at
            // Error with its full text, and otherwise completion at Info.
            if (e.Cancelled)
            {
                Inform("Operation Cancelled", PriorityLevel.Info);

            }
            else if (e.Error != null)
            {
                Inform("Error in Process :" + e.Error, PriorityLevel.Error);
            }
            else
            {
                Inform("Operation Completed", PriorityLevel.Info);
            }
        }      

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged(string propertyName)
        {
            // Copying the handler first means the null check and the invoke use the same delegate,
            // even if a subscriber is removed in between.
            var changed = PropertyChanged;
            if (changed != null)
            {
                var args = new PropertyChangedEventArgs(propertyName);
                changed.Invoke(this, args);
            }
        }

        public void Inform(string message, PriorityLevel priority)
        {
            var verbosePriority = priority < PriorityLevel.Info || !(priority < PriorityLevel.Info);

            // The paragraph setup is posted before the message append below. It runs first on the
            // UI queue, so the append finds a paragraph.
            if (_paragraph == null)
            {
                _synCtx.Post(o =>
                {
                    if (doc.Blocks.Any()) _paragraph = (Paragraph) doc.Blocks.LastOrDefault();
                    else
                    {
                        _paragraph = new Paragraph();
                        doc.Blocks.Add(_paragraph);
                    }
                }, null);
            }

            // Each message gets a timestamp and loses its embedded line breaks, so one message
            // fills one line. For example, "Operation Completed" at 14:03:07.250 becomes
            // "14:03:07,250 : Operation Completed".
            message = string.Format("{0} : {1}", DateTime.Now.ToString("HH:mm:ss,fff"), message).Replace(Environment.NewLine, "");
            // The priority picks the text color: Debug and Info use BuildRun's white default,
            // Warning is yellow and Error is red. A value outside the enum throws
            // ArgumentOutOfRangeException.
            switch (priority)
            {
                case PriorityLevel.Debug:
                    if (verbosePriority) _synCtx.Post(o => _paragraph.Inlines.Add(BuildRun(message)), null);
                    break;
                case PriorityLevel.Info:
                    _synCtx.Post(o => _paragraph.Inlines.Add(BuildRun(message)), null);
                    break;
                case PriorityLevel.Warning:
                    _synCtx.Post(o => _paragraph.Inlines.Add(BuildRun(message, Brushes.Yellow)), null);
                    break;
                case PriorityLevel.Error:
                    _synCtx.Post(o => _paragraph.Inlines.Add(BuildRun(message, Brushes.Red)), null);
                    break;
                default:
                    throw new ArgumentOutOfRangeException("priority");
            }
            if (_isScrollRtb) 
                _synCtx.Post(o => _scrollViewer.ScrollToEnd(), null);
        }

        private Run BuildRun(string message, Brush foreGround = null)
        {
            // The appended line break keeps each message on its own line within the single
            // paragraph. A null brush falls back to white.
            return new Run(string.Format("{0}{1}", message, Environment.NewLine))
            {
                Foreground = foreGround ?? Brushes.White
            };
        }

        private Visual GetDescendantByType(Visual element, Type type)
        {
            // Depth-first search that returns the first element whose runtime type equals the
            // given type exactly. Subclasses do not match, and the result is null when nothing is
            // found.
            if (element == null) return null;
            if (element.GetType() == type) return element;
            Visual foundElement = null;
            var element1 = element as FrameworkElement;
            // Applying the template first creates the template's children, so VisualTreeHelper can
            // walk into them.
            if (element1 != null) element1.ApplyTemplate();
            for (var i = 0; i < VisualTreeHelper.GetChildrenCount(element); i++)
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
