/*
 * Backs a settings screen for a Windows service that is installed and queried through a T
 * installator, which the view model creates itself. The constructor loads the boot modes and
 * checks whether the user is an administrator. Only for an administrator does it read back the
 * current install parameters. It then starts two endless background loops that poll the
 * installator every 500 ms and push the installed and running flags into bindable properties.
 * Derived view models reach the installator through Installator and can pause both loops by
 * setting canWork to false.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.ServiceProcess;
using System.Threading;
using Newtonsoft.Json.Linq;
using RestSharp;
using SolraDex.AlyCE.IO.Environments;
using FenriVia.Configurator.Models;
using FenriVia.Configurator.Utilities;


namespace FenriVia.Configurator.ViewModels.Base
{
    public class BaseServiceViewModel<T> : BaseViewModel where T: BaseServiceInstallator, new()
    {
        private readonly T _installator;
        private BootModeModel _bootMode;
        public BaseServiceViewModel(IUIService service)
            : base(service)
        {
            // The new() constraint on T lets the view model build its own installator, and both
            // polling loops share this instance.
            _installator = new T();
            BootsMode = ServiceUtility.BootsMode;
            
            IsUserAdministrator = ServiceUtility.IsUserAdministrator();
            
            // Non-administrators skip reading the service configuration, so BootMode and
            // ServiceUser stay null for them.
            if (IsUserAdministrator) InitInstallParameters();
            

            worker_service_installed.DoWork += worker_service_installed_DoWork;
            worker_service_running.DoWork += worker_service_running_DoWork;

            // Both workers are started before the constructor returns, and their loops never exit,
            // so they keep polling for as long as the process runs.
            worker_service_installed.RunWorkerAsync();
            worker_service_running.RunWorkerAsync();
        }

        private void InitInstallParameters()
        {
            
            ServiceUtility.ScStartupMode startupMode;
            if (!Installator.IsInstalled())
            {
                // A service that is not installed defaults to the first boot mode, and First()
                // throws if BootsMode is empty.
                BootMode = BootsMode.First();
                
                return;
            }

            
            ServiceUser = Installator.GetInstallationUsername();
            startupMode = Installator.GetStartupMode();
            // FirstOrDefault leaves BootMode null when the installed startup mode matches no
            // entry's ScValue.
            BootMode = BootsMode.FirstOrDefault(x => x.ScValue == startupMode);
        }

       

        public IList<BootModeModel> BootsMode { get; private set; }
        


        public BootModeModel BootMode
        {
            get { return _bootMode; }
            set
            {
                if (Equals(value, _bootMode)) return;
                _bootMode = value;
                OnPropertyChanged("BootMode");
            }
        }

        private bool _isUserAdministrator;
        public bool IsUserAdministrator
        {
            get { return _isUserAdministrator; }
            set
            {
                _isUserAdministrator = value;
                OnPropertyChanged("IsUserAdministrator");
                // IsUserNotAllowed is computed from this value, so it has to be notified here as
                // well.
                OnPropertyChanged("IsUserNotAllowed");
            }
        }

        public bool IsUserNotAllowed
        {
            get { return !IsUserAdministrator; }
        }

        protected T Installator { get { return _installator; } }

        private string _serviceUser;
        public string ServiceUser
        {
            get { return _serviceUser; }
            set
            {
                if (Equals(_serviceUser, value)) return;
                _serviceUser = value;
                OnPropertyChanged("ServiceUser");
            }
        }

        private readonly BackgroundWorker worker_service_installed = new BackgroundWorker();

        /// <summary>
        ///  Serve per bloccare thread occupati a scaricare i dati sul servizio quando si starà eseguendo il disinstallatore
        /// </summary>
        protected bool canWork = true;

        /// <summary>
        /// Polls forever: while canWork is false it only sleeps, otherwise it reads IsInstalled and
        /// sleeps 500 ms. The property is set on the worker thread, so PropertyChanged is raised
        /// from that thread.
        /// </summary>
        void worker_service_installed_DoWork(object sender, DoWorkEventArgs e)
        {
            while (true)
            {
                if (!canWork)
                {
                    Thread.Sleep(500);
                    continue;
                }
                InternalIsServiceInstalled = _installator.IsInstalled();
                Thread.Sleep(500);
            }
        }


        private bool _internalIsServiceInstalled;
        /// <summary>
        /// Background-side setter: it stores the raw polled value and forwards it to
        /// IsServiceInstalled, which raises notifications only when the value changes.
        /// </summary>
        protected bool InternalIsServiceInstalled
        {
            get { return _internalIsServiceInstalled; }
            set
            {
                _internalIsServiceInstalled = value;
                IsServiceInstalled = value;
            }
        }

        private bool _isServiceInstalled;
        public bool IsServiceInstalled
        {
            get
            {
                // In console mode the service always counts as installed, whatever the poll last
                // stored.
                if (ServiceUtility.IsServiceInConsoleMode) return true;
                return _isServiceInstalled;
            }
            set
            {
                if (Equals(_isServiceInstalled, value)) return;
                _isServiceInstalled = value;
                OnPropertyChanged("IsServiceInstalled");
                // Both names are notified so that bindings to either flag refresh together.
                OnPropertyChanged("IsNotServiceInstalled");
                
            }
        }

        private readonly BackgroundWorker worker_service_running = new BackgroundWorker();
        void worker_service_running_DoWork(object sender, DoWorkEventArgs e)
        {
            while (true)
            {
                if (!canWork)
                {
                    Thread.Sleep(500);
                    continue;
                }
                InternalIsServiceRunning = _installator.IsStarted();
                Thread.Sleep(500);
            }
        }

        private bool _internalIsServiceRunning;
        protected bool InternalIsServiceRunning
        {
            get { return _internalIsServiceRunning; }
            set
            {
                _internalIsServiceRunning = value;
                IsServiceRunning = value;
            }
        }

        private bool _isServiceRunning;
        public bool IsServiceRunning
        {
            get
            {
                return _isServiceRunning;
            }
            set
            {
                if (Equals(_isServiceRunning, value)) return;
                _isServiceRunning = value;
                OnPropertyChanged("IsServiceRunning");
                // The button caption depends on IsServiceRunning, so it is refreshed on every
                // change of state.
                OnPropertyChanged("DebugStartStopService");
            }
        }

        public string DebugStartStopService
        {
            get
            {
                return IsServiceRunning ? "Arresta servizio" : "Avvia servizio";
            }
        }

        protected string GetPassword(object obj)
        {
            if (obj == null) return null;
            // A non-null argument that is not a PasswordBox makes this cast throw
            // InvalidCastException.
            var passwordBox = (System.Windows.Controls.PasswordBox)obj;
            return passwordBox.Password;
        }
    }
}
