/*
 * Backs the general settings screen for a Windows service: the app configuration model, the
 * startup-mode choices, the service account and a port-availability message. Two BackgroundWorkers
 * poll every 500 ms whether the service is installed and running, and push the results into
 * bindable properties. Save writes the configuration, unpacks the template database into an empty
 * folder, installs the service with the given account if needed and restarts it; the run command
 * starts or stops it. Both set the shared canWork flag to false for their work and set it back in
 * their success and error callbacks; while it is false, polling pauses and saving is disabled.
 * Which commands are available depends on administrator rights, the polled install state and
 * AppConfig.Changed.
 */
using SolnoVio.Configuration.Models;
using SolnoVio.Configuration.Utilities;
using SolnoVio.Configuration.ViewModels.Base;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Input;
using System.Windows.Media;
using System.Text.RegularExpressions;
using System.ComponentModel;
using System.IO;
using System.IO.Compression;
using System.ServiceProcess;
using WebApi.Shared;
using System.Threading;
using System.Windows.Controls;
using SolnoVio.Configuration.Properties;

namespace SolnoVio.Configuration.ViewModels
{
    public class GeneralConfigurationViewModel : BaseViewModel
    {
        #region Child

        /// <summary>
        /// Pairs a display label with a startup mode; the constructor builds the list, and its
        /// first entry is the default when the service is not installed.
        /// </summary>
        public class BootModeModel
        {
            public string Description { get; set; }
            public Services.ScStartupMode ScValue { get; set; }
        }

        #endregion
        #region QRCode

        public ICommand QrCodeCommand { get; internal set; }

        public void ExecuteQrCodeCommand(object obj)
        {
            // The dialog is built from the server address and port currently held in the
            // configuration.
            QrCodeDialog dialog = new QrCodeDialog(new QrCodeModel { Url = AppConfig.ServerIp, Port = AppConfig.ServerPort });
            dialog.Owner = System.Windows.Application.Current.MainWindow;
            dialog.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterOwner;
            dialog.ShowDialog();
        }

        public bool CanExecuteQrCodeCommand(object obj)
        {
            // Offered only to administrators, with the service installed and no unsaved
            // configuration changes.
            return (IsUserAdministrator && Services.IsServiceInstalled() && !AppConfig.Changed);
        }

        #endregion
        #region IsUserAdministrator

        private bool _isUserAdministrator;

        public bool IsUserAdministrator
        {
            get { return _isUserAdministrator; }
            set
            {
                _isUserAdministrator = value;
                this.OnPropertyChanged("IsUserAdministrator");
                // IsUserNotAllowed is derived from this value, so its change is raised here too.
                this.OnPropertyChanged("IsUserNotAllowed");
            }
        }

        public bool IsUserNotAllowed
        {
            get { return !IsUserAdministrator; }
        }

        #endregion
        #region BootMode

        public IList<BootModeModel> BootsMode { get; private set; }

        private BootModeModel _bootMode;

        public BootModeModel BootMode
        {
            get { return _bootMode; }
            set
            {
                // BootModeModel does not override Equals, so this compares references; another
                // instance with the same values still counts as a change.
                if (Equals(value, _bootMode))
                    return;
                _bootMode = value;
                this.OnPropertyChanged("BootMode");
            }
        }

        #endregion

        #region Setting

        public AppConfigModel AppConfig { get; private set; }

        #region InstallParameters

        private void InitInstallParameters()
        {
            if (!Services.IsServiceInstalled())
            {
                // Not installed: the first choice, Automatico, is used.
                BootMode = BootsMode.First();
                return;
            }
            // For an installed service the account and startup mode are read back from it.
            this.ServiceUser = Services.GetServiceUsername();
            Services.ScStartupMode startupMode = Services.GetServiceStartupMode();
            // If the installed mode matches none of the four choices, BootMode becomes null.
            BootMode = BootsMode.FirstOrDefault(x => x.ScValue == startupMode);
        }

        #endregion
        #region AppConfig

        private void InitAppConfig()
        {
            AppConfig = Services.GetAppConfigModel();
            //Rilevazione modifiche
            AppConfig.PropertyChanged += SettingsPropertyChangedHandler;
        }

        private void SettingsPropertyChangedHandler(object sender, PropertyChangedEventArgs e)
        {
            // ServerPort is compared ignoring case, while the two auth names are compared exactly;
            // either auth flag changes IsWorkflowEnabled, because that value is computed from
            // both.
            if (e.PropertyName.Equals("ServerPort", StringComparison.InvariantCultureIgnoreCase))
                CheckPort();
            else if (e.PropertyName.Equals("AuthWfoEnabled") || e.PropertyName.Equals("AuthBasicEnabled"))
                OnPropertyChanged("IsWorkflowEnabled");
        }

        /// <summary>
        /// Null when no port is entered or the text is not a valid number. Each read calls
        /// Services.IsPortFree again.
        /// </summary>
        private bool? IsPortFree
        {
            get
            {
                string strPort = AppConfig.ServerPort;
                int port;
                // Examples: "" or "abc" give null; "8080" gives Services.IsPortFree(8080).
                return string.IsNullOrEmpty(strPort) || !int.TryParse(strPort, out port) ? (bool?)null : Services.IsPortFree(port);
            }
        }

        private void CheckPort()
        {
            if (!IsPortFree.HasValue)
            {
                // Without a numeric port the message is cleared and PortDebugColor keeps its
                // previous brush.
                this.PortDebug = null;
                return;
            }
            if (!IsPortFree.HasValue)
            {
                this.PortDebug = null;
                return;
            }
            // Starts from the in-use text in orange and switches to the free text in green only
            // when the port is reported free.
            string strText = "La porta è in uso";
            Brush color = Brushes.DarkOrange;
            if (IsPortFree.Value)
            {
                strText = "La porta è libera";
                color = Brushes.Green;
            }
            PortDebug = strText;
            PortDebugColor = color;
        }

        #region PortDebug

        private string _portDebug;

        public string PortDebug
        {
            get { return _portDebug; }
            set
            {
                if (Equals(value, _portDebug))
                    return;
                _portDebug = value;
                this.OnPropertyChanged("PortDebug");
            }
        }

        private Brush _portDebugColor;

        public Brush PortDebugColor
        {
            get { return _portDebugColor; }
            set
            {
                if (Equals(value, _portDebugColor))
                    return;
                _portDebugColor = value;
                this.OnPropertyChanged("PortDebugColor");
            }
        }

        #endregion

        #endregion

        #endregion

        #region GeneralConfigurationViewModel

        /// <summary>
        /// Each worker runs an endless polling loop started by the constructor.
        /// </summary>
        private readonly BackgroundWorker worker_service_installed = new BackgroundWorker();
        private readonly BackgroundWorker worker_service_running = new BackgroundWorker();
        /// <summary>
        /// Shared between the UI commands and the polling threads: false pauses both polling loops
        /// and makes CanExecuteSaveCommand return false.
        /// </summary>
        internal bool canWork = true;

        public GeneralConfigurationViewModel(IUIService uiService)
            : base(uiService)
        {
            // Order matters: InitInstallParameters uses the first entry as the default.
            BootsMode = new List<BootModeModel>
                           {
                               new BootModeModel { Description = "Automatico", ScValue = Services.ScStartupMode.Auto},
                               new BootModeModel { Description = "Automatico (avvio ritardato)", ScValue = Services.ScStartupMode.DelayedAuto},
                               new BootModeModel { Description = "Manuale", ScValue = Services.ScStartupMode.Demand},
                               new BootModeModel { Description = "Disabilitato", ScValue = Services.ScStartupMode.Disabled}
                           };
            IsUserAdministrator = Services.IsUserAdministrator();
            SaveCommand = new DelegateCommand(ExecuteSaveCommand, CanExecuteSaveCommand);
            RefreshPortCommand = new DelegateCommand(ExecuteRefreshPortCommand, CanExecuteRefreshPortCommand);
            RunServiceCommand = new DelegateCommand(ExecuteRunServiceCommand, CanExecuteRunServiceCommand);
            QrCodeCommand = new DelegateCommand(ExecuteQrCodeCommand, CanExecuteQrCodeCommand);
            // Must come before CheckPort and before any read of IsWorkflowEnabled, since both read
            // AppConfig.
            InitAppConfig();
            // For non-administrators the service user and boot mode are not read, and BootMode
            // stays null.
            if (IsUserAdministrator)
                InitInstallParameters();
            worker_service_installed.DoWork += worker_service_installed_DoWork;
            worker_service_running.DoWork += worker_service_running_DoWork;
            // Handlers are attached first so each worker starts its loop at once.
            worker_service_installed.RunWorkerAsync();
            worker_service_running.RunWorkerAsync();
            // Sets the initial port message for the port loaded from the configuration.
            CheckPort();
        }

        private void worker_service_installed_DoWork(object sender, DoWorkEventArgs e)
        {
            while (true)
            {
                if (!canWork)
                {
                    // While canWork is false the loop only sleeps, so the service is not queried
                    // during a save or start/stop.
                    Thread.Sleep(500);
                    continue;
                }
                // Written from the worker thread, so PropertyChanged for IsServiceInstalled is
                // raised on that thread.
                InternalIsServiceInstalled = Services.IsServiceInstalled();
                Thread.Sleep(500);
            }
        }

        private void worker_service_running_DoWork(object sender, DoWorkEventArgs e)
        {

            while (true)
            {
                if (!canWork)
                {
                    Thread.Sleep(500);
                    continue;
                }
                // Same pattern as the install poller; the value feeds the start/stop decision and
                // the button label.
                InternalIsServiceStarted = Services.IsServiceStarted();
                Thread.Sleep(500);
            }
        }

        #region RefreshPort

        public ICommand RefreshPortCommand { get; internal set; }

        public void ExecuteRefreshPortCommand(object obj)
        {
            CheckPort();
        }

        public bool CanExecuteRefreshPortCommand(object obj)
        {
            return true;
        }

        #endregion
        #region ServiceUser

        private string _serviceUser;

        public string ServiceUser
        {
            get { return _serviceUser; }
            set
            {
                if (Equals(value, _serviceUser))
                    return;
                _serviceUser = value;
                this.OnPropertyChanged("ServiceUser");
            }
        }

        #endregion
        #region IsServiceInstalled

        private bool _internalIsServiceInstalled = false;
        private bool InternalIsServiceInstalled
        {
            get { return _internalIsServiceInstalled; }
            // The private field is always updated, while the public setter raises change events
            // only when the value actually differs.
            set { _internalIsServiceInstalled = value; IsServiceInstalled = value; }
        }

        private bool _isServiceInstalled;
        public bool IsServiceInstalled
        {
            get { return _isServiceInstalled; }
            set
            {
                if (Equals(value, _isServiceInstalled))
                    return;
                _isServiceInstalled = value;
                this.OnPropertyChanged("IsServiceInstalled");
                this.OnPropertyChanged("IsNotServiceInstalled");
            }
        }

        public bool IsNotServiceInstalled
        {
            get { return !IsServiceInstalled; }
        }

        #endregion

        #region IsWorkflow

        public bool IsWorkflowEnabled
        {
            // True only when both flags are set; setting true sets both, while setting false
            // clears only AuthWfoEnabled and leaves AuthBasicEnabled as it was.
            get { return AppConfig.AuthWfoEnabled && AppConfig.AuthBasicEnabled; }
            set
            {
                AppConfig.AuthWfoEnabled = value;
                if (value)
                    AppConfig.AuthBasicEnabled = value;
                this.OnPropertyChanged("IsWorkflowEnabled");
                this.OnPropertyChanged("IsWorkflowDisabled");
            }
        }

        public bool IsWorkflowDisabled
        {
            get { return !IsWorkflowEnabled; }
        }

        #endregion

        #region IsServiceStarted

        private bool _internalIsServiceStarted;
        private bool InternalIsServiceStarted
        {
            get { return _internalIsServiceStarted; }
            set { _internalIsServiceStarted = value; IsServiceStarted = value; }
        }

        private bool _isServiceStarted;
        public bool IsServiceStarted
        {
            get { return _isServiceStarted; }
            set
            {
                if (Equals(value, _isServiceStarted))
                    return;
                _isServiceStarted = value;
                this.OnPropertyChanged("IsServiceStarted");
                this.OnPropertyChanged("DebugStartStopService");
            }
        }

        public string DebugStartStopService
        {
            // Button label: it flips with IsServiceStarted, whose setter also raises
            // DebugStartStopService.
            get { return IsServiceStarted ? "Arresta servizio" : "Avvia servizio"; }
        }

        #endregion

        #region SaveCommand

        public ICommand SaveCommand { get; internal set; }

        public void ExecuteSaveCommand(object obj)
        {
            // Set on the calling thread before the async work, so polling pauses and saving is
            // disabled at once.
            canWork = false;
            Func<object> execute = () =>
                                       {
                                           // A failed save throws, which skips installation and
                                           // the restart.
                                           if (!AppConfig.Save(false))
                                               throw new InvalidOperationException(string.Format("ATTENZIONE: Errore nel salvataggio della configurazione del servizio.{0}Impossibile installare il servizio.", Environment.NewLine));
                                           // DbAuthPath is resolved against the application's base
                                           // directory; Path.Combine returns it unchanged when it
                                           // is already rooted.
                                           string dbAuthPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, AppConfig.DbAuthPath);
                                           // The template is unpacked only when the folder is
                                           // missing or has no files directly inside it; existing
                                           // files are never overwritten.
                                           if (!Directory.Exists(dbAuthPath) || !Directory.GetFiles(dbAuthPath).Any())
                                           {
                                               try
                                               {
                                                   Directory.CreateDirectory(dbAuthPath);
                                                   // The embedded zip is read from memory; any failure,
                                                   // including creating the folder, is replaced by a
                                                   // generic message and the original exception is
                                                   // dropped.
                                                   using (
                                                       var zipFile =
                                                           new ZipArchive(
                                                               new MemoryStream(Resources.DatabaseTemplate),
                                                               ZipArchiveMode.Read))
                                                       ZipFileExtensions.ExtractToDirectory(zipFile, dbAuthPath);
                                               }
                                               catch (Exception)
                                               {
                                                   throw new InvalidOperationException(string.Format("ATTENZIONE: Errore nella decompressione del database.{0}Impossibile avviare il servizio.", Environment.NewLine));
                                               }
                                           }
                                           bool flagAddedService = false;
                                           //Installazione
                                           if (!Services.IsServiceInstalled())
                                           {
                                               Regex defaultServiceNameRegex = new Regex(@"^.*(\\)");
                                               Match match = defaultServiceNameRegex.Match(ServiceUser);
                                               if (!match.Success)
                                                   throw new Exception(string.Format("Account inserito non valido. Digitare 'DOMINIO\\USERNAME'"));
                                               // The password comes from the PasswordBox passed as
                                               // the command parameter.
                                               string pswd = GetPassword(obj);
                                               flagAddedService = Services.InstallService(BootMode.ScValue, ServiceUser, pswd);
                                               if (!flagAddedService)
                                                   throw new InvalidOperationException(string.Format("Si è verificato un errore nell'installazione del servizio.{0}Verificare le credenziali inserite.", Environment.NewLine));
                                               // Groups[0] is the whole match; for ".\admin" the
                                               // ".\" prefix becomes the machine name, e.g.
                                               // "HOST\admin", before the logon right is granted.
                                               string defaultDomain = match.Groups[0].Value;
                                               string serviceUserFullname = ServiceUser;
                                               if (string.Equals(@".\", defaultDomain, StringComparison.InvariantCultureIgnoreCase))
                                                   serviceUserFullname = serviceUserFullname.Replace(defaultDomain, string.Format(@"{0}\", Environment.MachineName));
                                               // Its result is not checked, so the save continues
                                               // even if the right cannot be granted.
                                               Services.TrySetUserLogonAsServiceRight(serviceUserFullname);
                                           }
                                           //Avvio
                                           bool needRemoveService;
                                           // Runs for both new and existing installations;
                                           // needRemoveService tells whether a failed start should
                                           // also remove the service.
                                           string errorMsg = Services.RebootService(out needRemoveService);
                                           //Installazione: Rimozione servizio in caso di errore nell'avvio
                                           if (!string.IsNullOrEmpty(errorMsg))
                                           {
                                               if (needRemoveService)
                                                   Services.UninstallService();
                                               // The message names installation or startup
                                               // depending on whether this call installed the
                                               // service.
                                               throw new InvalidOperationException(string.Format("Errore nell'{0} del servizio.{1}{2}", (flagAddedService ? "installazione" : "avvio"), Environment.NewLine, errorMsg));
                                           }
                                           return null;
                                       };
            // Both callbacks restore canWork, so polling resumes and saving is enabled again even
            // after a failure.
            UIService.Async(execute, o =>
            {
                canWork = true;
                return;
            }, e =>
            {
                canWork = true;
                return;
            });
        }

        public bool CanExecuteSaveCommand(object obj)
        {
            if (!canWork)
                return false;
            // Not installed: account, password, IP and port must all be filled. Installed: there
            // must be unsaved changes plus an IP and a port. The PasswordBox is read on every
            // evaluation.
            if (IsNotServiceInstalled)
            {
                string pswd = GetPassword(obj);
                return (!string.IsNullOrEmpty(ServiceUser) && !string.IsNullOrEmpty(pswd) && !string.IsNullOrEmpty(AppConfig.ServerIp) && !string.IsNullOrEmpty(AppConfig.ServerPort));
            }
            return (AppConfig.Changed && !string.IsNullOrEmpty(AppConfig.ServerIp) && !string.IsNullOrEmpty(AppConfig.ServerPort));
        }

        #endregion
        #region RunService

        public ICommand RunServiceCommand { get; internal set; }

        public void ExecuteRunServiceCommand(object obj)
        {
            // Start or stop is refused while configuration changes are unsaved.
            if (AppConfig.Changed)
                UIService.ShowInfo("Rendere effettive le modifiche prima di avviare il servizio.");
            else
            {
                UIService.Async(() =>
                       {
                           // Unlike save, canWork is cleared inside the async function rather than
                           // before it.
                           canWork = false;
                           //Creazione a primo avvio se non esiste il file ini
                           if (!CServerConfig.FileIniExist() && !AppConfig.Save(false))
                               throw new InvalidOperationException(string.Format("ATTENZIONE: Errore nel salvataggio della configurazione del servizio.{0}Impossibile avviare il servizio.", Environment.NewLine));
                           string dbAuthPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, AppConfig.DbAuthPath);
                           if (!Directory.Exists(dbAuthPath) || !Directory.GetFiles(dbAuthPath).Any())
                           {
                               try
                               {
                                   Directory.CreateDirectory(dbAuthPath);
                                   using (
                                       var zipFile =
                                           new ZipArchive(
                                               new MemoryStream(Resources.DatabaseTemplate),
                                               ZipArchiveMode.Read))
                                       ZipFileExtensions.ExtractToDirectory(zipFile, dbAuthPath);
                               }
                               catch (Exception)
                               {
                                   throw new InvalidOperationException(string.Format("ATTENZIONE: Errore nella decompressione del database.{0}Impossibile avviare il servizio.", Environment.NewLine));
                               }
                           }
                           //Avvia o arresta il servizio
                           if (!InternalIsServiceStarted)
                           {
                               bool needRemoveService;
                               string errorMsg = Services.StartService(out needRemoveService);
                               //Rimozione servizio in caso di errore nell'avvio
                               if (!string.IsNullOrEmpty(errorMsg))
                               {
                                   if (needRemoveService)
                                       Services.UninstallService();
                                   throw new InvalidOperationException(string.Format("Errore nell'avvio del servizio.{0}{1}", Environment.NewLine, errorMsg));
                               }
                           }
                           else
                           {
                               string errorMsg = Services.StopService();
                               if (!string.IsNullOrEmpty(errorMsg))
                                   throw new InvalidOperationException(string.Format("Errore nell'arresto del servizio.{0}{1}", Environment.NewLine, errorMsg));
                           }
                           return null;
                       }, objectResult =>
                       {
                           canWork = true;
                           return;
                       }, exception =>
                       {
                           canWork = true;
                           return;
                       });
            }
        }

        /// <summary>
        /// Depends only on the polled install state and does not consult canWork.
        /// </summary>
        public bool CanExecuteRunServiceCommand(object obj)
        {
            return InternalIsServiceInstalled;
        }

        #endregion

        private string GetPassword(object obj)
        {
            // A null parameter yields a null password; any other object is cast to PasswordBox,
            // and that cast throws InvalidCastException for other types.
            return obj == null ? null : ((PasswordBox)obj).Password;
        }
        #endregion
    }
}
