/*
 * Backs a settings screen for an application configuration model and a service. It shows the CORS
 * domains and an auth database path in an editable form and converts them to and from the form the
 * model stores, and it tracks whether the user is an administrator and whether the service is
 * installed. A background worker started in the constructor polls Services every 500 ms and pushes
 * the result through InternalIsServiceInstalled into the bound properties. Saving runs through
 * UIService.Async and clears canWork, which pauses polling and disables the save command. It
 * restarts the service when it was last seen installed, and sets canWork back on success or
 * failure.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Windows.Input;
using System.Windows.Media;
using FenriVia.Configurator.Models;
using FenriVia.Configurator.Properties;
using FenriVia.Configurator.Utilities;
using FenriVia.Configurator.ViewModels.Base;

namespace FenriVia.Configurator.ViewModels
{
    public class AdvancedConfigurationViewModel : BaseViewModel
    {
        /// <summary>
        /// The commands are created before InitAppConfig assigns _appConfig, which
        /// CanExecuteSaveCommand and the domain and path accessors dereference; the polling worker
        /// is then started from here.
        /// </summary>
        public AdvancedConfigurationViewModel(IUIService uiService)
            : base(uiService)
        {
            BrowseCommand = new DelegateCommand(ExecuteBrowseCommand, CanExecuteBrowseCommand);
            SaveCommand = new DelegateCommand(ExecuteSaveCommand, CanExecuteSaveCommand);

            InitAppConfig();

            worker_service_installed.DoWork += worker_service_installed_DoWork;
            worker_service_installed.RunWorkerAsync();

            IsUserAdministrator = Services.IsUserAdministrator();
        }
        

        private void InitAppConfig()
        {
            // The save command's enabled state comes from this instance's Changed flag, so the
            // model must be obtained before the view queries the command.
            _appConfig = Services.GetAppConfigModel();            
            _appConfig.PropertyChanged += SettingsPropertyChangedHandler;
        }


        private void SettingsPropertyChangedHandler(object sender, PropertyChangedEventArgs e)
        {
        }

        
        /// <summary>
        /// Runs on a worker thread. While canWork is false (during a save) it only sleeps;
        /// otherwise it queries the installation state every 500 ms, so the displayed status can
        /// lag by about half a second.
        /// </summary>
        private void worker_service_installed_DoWork(object sender, DoWorkEventArgs e)
        {
            while (true)
            {
                if (!canWork)
                {
                    System.Threading.Thread.Sleep(500);
                    continue;
                }

                // Goes through InternalIsServiceInstalled so ExecuteSaveCommand can read the
                // latest polled value, and through it IsServiceInstalled, which only notifies when
                // the value flips.
                InternalIsServiceInstalled = Services.IsServiceInstalled();                
                System.Threading.Thread.Sleep(500);
            }
        }


        #region Properties
        public bool IsUserAdministrator
        {
            get
            {
                return _isUserAdministrator;
            }
            // IsUserNotAllowed is derived from this value and has no setter, so both names are
            // raised for bindings to refresh.
            set
            {
                _isUserAdministrator = value;
                OnPropertyChanged("IsUserAdministrator");
                OnPropertyChanged("IsUserNotAllowed");
            }
        }

        public bool IsUserNotAllowed
        {
            get { return !IsUserAdministrator; }
        }

        public bool IsServiceInstalled
        {
            get
            {
                return _isServiceInstalled;
            }

            set
            {
                // Polling assigns this every 500 ms; returning on an unchanged value keeps the
                // four notifications below from firing on each poll.
                if (object.Equals(_isServiceInstalled, value))
                {
                    return;
                }

                _isServiceInstalled = value;
                OnPropertyChanged("IsServiceInstalled");
                // IsNotServiceInstalled, IsServiceInstalledDebug and IsServiceInstalledColor are
                // computed from this flag and have no setters, so they are refreshed here.
                OnPropertyChanged("IsNotServiceInstalled");
                OnPropertyChanged("IsServiceInstalledDebug");
                OnPropertyChanged("IsServiceInstalledColor");
            }
        }
        /// <summary>
        /// Stores the polled value unconditionally and forwards it to the public property, which
        /// filters out repeats.
        /// </summary>
        private bool InternalIsServiceInstalled
        {
            get { return _internalIsServiceInstalled; }

            set
            {
                _internalIsServiceInstalled = value;
                IsServiceInstalled = value;
            }
        }

        public bool IsNotServiceInstalled
        {
            get { return !IsServiceInstalled; }
        }

        public string IsServiceInstalledDebug
        {
            get
            {
                if (IsServiceInstalled)
                {
                    return "Servizio installato correttamente";
                }

                return "Servizio non installato";
            }
        }

        public Brush IsServiceInstalledColor
        {
            get
            {
                if (IsServiceInstalled)
                {
                    return Brushes.Green;
                }

                return Brushes.Red;
            }
        }

        public bool IsServiceStarted
        {
            get
            {
                return _isServiceStarted;
            }

            set
            {
                if (object.Equals(_isServiceStarted, value))
                {
                    return;
                }

                _isServiceStarted = value;
                OnPropertyChanged("IsServiceStarted");
                OnPropertyChanged("IsServiceStartedDebug");
                OnPropertyChanged("IsServiceStartedColor");
            }
        }
        private bool InternalIsServiceStarted
        {
            get { return _internalIsServiceStarted; }

            set
            {
                _internalIsServiceStarted = value;
                IsServiceStarted = value;
            }
        }

        public string CorsDomains
        {
            get
            {
                // The model keeps domains separated by single spaces, and they are shown one per
                // line: stored "a.com b.com" reads as "a.com\nb.com". An empty stored value reads
                // as null.
                var newValue = AppConfig.CorsDomains;
                if (string.IsNullOrEmpty(newValue))
                {
                    return null;
                }
                var arrValue = newValue.Split(' ');
                return string.Join("\n", arrValue);
            }

            set
            {
                // Null or empty is stored unchanged, and the getter then returns null.
                if (string.IsNullOrEmpty(value))
                {
                    AppConfig.CorsDomains = value;
                }
                else
                {
                    // "\r\n" and a bare "\n" are each turned into a space, e.g. "a.com\r\nb.com" is
                    // stored as "a.com b.com".
                    var newValue = value.Replace("\r\n", " ").Replace("\n", " ");
                    AppConfig.CorsDomains = newValue;
                }                
                OnPropertyChanged("CorsDomains");
            }
        }

        public string DbAuthPath
        {
            get
            {
                // The model stores a path relative to the application base directory, and it is
                // shown as an absolute path: base "C:\App\" with stored "db\auth" reads as
                // "C:\App\db\auth".
                string newValue = AppConfig.DbAuthPath;
                if (string.IsNullOrEmpty(newValue))
                {
                    return null;
                }
                return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, newValue);
            }

            set
            {
                if (string.IsNullOrEmpty(value))
                {
                    AppConfig.DbAuthPath = value;
                }
                else
                {
                    var appBaseDir = AppDomain.CurrentDomain.BaseDirectory;

                    // Only folders under the base directory are accepted. Otherwise the user is
                    // told, and the setter returns before changing the model or raising
                    // PropertyChanged.
                    if (!value.Contains(appBaseDir))
                    {
                        string msg = string.Format("Selezionare un sottopercorso di {0}", appBaseDir);
                        UIService.ShowInfo(msg);
                        return;
                    }

                    // Strips the base directory to get the relative form, so "C:\App\db\auth"
                    // becomes "db\auth".
                    var str = value.Replace(appBaseDir, string.Empty);

                    AppConfig.DbAuthPath = str;
                }
                OnPropertyChanged("DbAuthPath");
            }
        }


        public ICommand BrowseCommand
        {
            get;
            internal set;
        }
        /// <summary>
        /// The dialog opens at the current absolute path, which is null when unset. A cancelled
        /// dialog leaves the setting untouched, while a chosen folder goes through the DbAuthPath
        /// setter, which may reject it.
        /// </summary>
        public void ExecuteBrowseCommand(object obj)
        {
            using (var folderBrowserDialog = new System.Windows.Forms.FolderBrowserDialog())
            {
                folderBrowserDialog.SelectedPath = DbAuthPath;

                if (folderBrowserDialog.ShowDialog() != System.Windows.Forms.DialogResult.OK)
                {
                    return;
                }

                var path = folderBrowserDialog.SelectedPath;
                DbAuthPath = path;
            }
        }
        public bool CanExecuteBrowseCommand(object obj)
        {
            return true;
        }
        
        public ICommand SaveCommand
        {
            get;
            internal set;
        }
        public void ExecuteSaveCommand(object obj)
        {
            // Clearing canWork first pauses the polling loop and disables this command until one
            // of the two callbacks sets it back.
            canWork = false;

            UIService.Async(() =>
            {
                // This delegate runs on a background thread. UIService.Async delivers the
                // exceptions thrown here to its error path, which shows the message and then runs
                // the third callback.
                if (!AppConfig.Save(false))
                {
                    throw new InvalidOperationException("Errore durante il salvataggio dei dati");
                }
                
                // Uses the last polled value, so the service is restarted only when it was seen
                // installed. A non-empty message from RebootService is treated as a failure.
                if (InternalIsServiceInstalled)
                {
                    bool restartCompleted;
                    var msg = Services.RebootService(out restartCompleted);
                    if (!string.IsNullOrEmpty(msg))
                    {
                        throw new InvalidOperationException(string.Format("Errore nel riavvio del servizio.\n\n{0}", msg));
                    }
                }

                return null;
            },
            (result) =>
            {
                canWork = true;
            },
            (exception) =>
            {
                canWork = true;
            });
        }
        /// <summary>
        /// Disabled while a save is in progress; otherwise enabled only when the model reports
        /// unsaved changes.
        /// </summary>
        public bool CanExecuteSaveCommand(object obj)
        {
            if (!canWork) { return false; }
            return AppConfig.Changed;
        }

        public AppConfigModel AppConfig
        {
            get { return _appConfig; }
        }
        #endregion


        #region internal
        private bool _isUserAdministrator;
        private bool _isServiceInstalled;
        private bool _internalIsServiceInstalled;
        private bool _isServiceStarted;
        private bool _internalIsServiceStarted;
        private AppConfigModel _appConfig;
        private readonly BackgroundWorker worker_service_installed = new BackgroundWorker();
        /// <summary>
        /// Shared between the UI thread and the polling worker, and false while a save runs.
        /// </summary>
        internal bool canWork = true;
        #endregion
    }
}
