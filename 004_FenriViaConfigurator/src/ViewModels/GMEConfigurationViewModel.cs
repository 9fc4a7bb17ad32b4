/*
 * Backs the service configuration screen. It loads a GME configuration model and the list of known
 * environments, and lets the user pick environments and set values for each one. It saves the
 * configuration and installs, restarts, starts or stops a Windows service through Installator.
 * Each environment is wrapped in an InternalEnvironmentModel that calls back into this view model
 * through ICanHandleSelectedEnvironment, so every selection and per-environment value ends up in
 * AppConfig.EnvironmentConfigurations. Save and start/stop run as background work through
 * UIService.Async; canWork is cleared for that work and set again in both completion callbacks,
 * and any exception thrown inside the work reaches the user as an error dialog showing its
 * message.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Collections.ObjectModel;
using System.Net.NetworkInformation;
using System.ServiceProcess;
using System.Windows.Input;
using FenriVia.Configurator.Models;
using FenriVia.Configurator.Utilities;
using FenriVia.Configurator.ViewModels.Base;
using SolraDex.AlyCE.EventServices.Base;
using SolraDex.AlyCE.IO.Environments;
using WebApi.Shared;

namespace FenriVia.Configurator.ViewModels
{
    public class GMEConfigurationViewModel : BaseServiceViewModel<JalvotroMonitorInstallator>, ICanHandleSelectedEnvironment
    {
        /// <summary>
        /// Backing list for AllConfigurations; readonly so the instance bound by the view never
        /// changes, and InitEnvironments refills it in place with Clear and Add.
        /// </summary>
        private readonly ObservableCollection<InternalEnvironmentModel> _allConfigurations;

        public GMEConfigurationViewModel(IUIService uiService)
            : base(uiService)
        {
            this.SaveCommand = new DelegateCommand(this.ExecuteSaveCommand, this.CanExecuteSaveCommand);
            this.RunServiceCommand = new DelegateCommand(this.ExecuteRunServiceCommand, this.CanExecuteRunServiceCommand);

            _allConfigurations = new ObservableCollection<InternalEnvironmentModel>();

            // AppConfig is loaded before the environment wrappers are built. The wrappers read
            // configuration lazily through ICanHandleSelectedEnvironment, which yields an empty
            // list while AppConfig is null.
            this.InitAppConfig();
            InitEnvironments();
        }

        private void InitAppConfig()
        {
            this.AppConfig = ServiceUtility.LoadGMEConfigModel(false);
            // Lets changes to NotifyType1 and NotifyType2 be relayed as changes of the derived
            // Is...Selected properties; see SettingsPropertyChangedHandler.
            this.AppConfig.PropertyChanged += this.SettingsPropertyChangedHandler;
        }

        /// <summary>
        /// Rebuilds AllConfigurations from the environment repository and can be called again to
        /// reload. Each environment becomes an InternalEnvironmentModel whose handler is this view
        /// model.
        /// </summary>
        internal void InitEnvironments()
        {
            IEnvironmentFactory factory = new EnvironmentFactory();
            IEnvironmentRepository repository = factory.CreateRepository(null);
            // A null repository stops construction with an exception, since no environment could
            // be listed.
            if (repository == null)
                throw new InvalidOperationException("Expected NOT NULL environment repository");

            // OfType keeps only items that implement IEnvironmentModel and drops nulls. ToList
            // reads the repository fully before the bound collection is touched.
            IList<IEnvironmentModel> list = repository.ReadAll(false).OfType<IEnvironmentModel>().ToList();

            // Clearing first makes a repeated call replace the list rather than append duplicates.
            this._allConfigurations.Clear();
            foreach (IEnvironmentModel environmentModel in list)
            {
                this.AllConfigurations.Add(new InternalEnvironmentModel(environmentModel, this));
            }
        }

        /* PROPERTIES */

        public ObservableCollection<InternalEnvironmentModel> AllConfigurations
        {
            get { return this._allConfigurations; }
        }

        public GMEConfigModel AppConfig { get; private set; }

        public ICommand SaveCommand { get; internal set; }

        public bool IsNotServiceInstalled
        {
            get { return !this.IsServiceInstalled; }
        }

        //install and/or run service
        public void ExecuteSaveCommand(object obj)
        {
            // Cleared on the calling thread before the background work starts, so
            // CanExecuteSaveCommand reports false at once. Both callbacks passed to Async set it
            // back, whether the work succeeds or throws.
            this.canWork = false;

            // Runs on a background thread. The configuration is saved first, the service is
            // installed only when missing, and it is then restarted even if it was already
            // installed. Any failing step throws, which ends the work and lets Async show the
            // message.
            Func<object> function = () =>
            {
                //save config
                if (!this.AppConfig.Save())
                {
                    string message = "ATTENZIONE: Errore nel salvataggio della configurazione del servizio." + Environment.NewLine +
                        "Impossibile installare/avviare il servizio.";
                    throw new InvalidOperationException(message);
                }

                //install and/or run service
                bool isInstallationPerformed = false;
                if (!this.Installator.IsInstalled())
                {
                    System.Text.RegularExpressions.Regex rx = new System.Text.RegularExpressions.Regex("^.*(\\\\)");
                    System.Text.RegularExpressions.Match match = rx.Match(this.ServiceUser);
                    if (!match.Success)
                        throw new InvalidOperationException("Account inserito non valido. Digitare 'DOMINIO\\USERNAME'");

                    // The password comes from the command parameter through GetPassword, the same
                    // call CanExecuteSaveCommand uses to enable the button.
                    string serviceUserPassword = this.GetPassword(obj);
                    isInstallationPerformed = this.Installator.Install(BootMode.ScValue, this.ServiceUser, serviceUserPassword);
                    if (!isInstallationPerformed)
                    {
                        string message = "Si è verificato un errore nell'installazione del servizio." + Environment.NewLine +
                            "Verificare le credenziali inserite.";
                        throw new InvalidOperationException(message);
                    }

                    string serviceUserDomain = match.Groups[0].Value;
                    string serviceUserLogin = (this.ServiceUser);
                    // A local account written as '.\svc' on machine PC01 becomes 'PC01\svc' before
                    // the logon-as-service right is granted; any other prefix is passed unchanged.
                    if (String.Equals(".\\", serviceUserDomain, StringComparison.InvariantCultureIgnoreCase))
                        serviceUserLogin = serviceUserLogin.Replace(serviceUserDomain, String.Format("{0}\\", Environment.MachineName));

                    // The result is not checked, so the restart below still runs whatever this
                    // call returns.
                    Installator.TrySetUserLogonAsServiceRight(serviceUserLogin);
                }

                //run service to apply new configuration
                bool isExceptionOccourred = false;
                // Reboot reports failure as a non-empty message, and the out flag tells whether
                // that failure came from an exception.
                string errorMessage = this.Installator.Reboot(out isExceptionOccourred);
                if (!String.IsNullOrEmpty(errorMessage))
                {
                    // Only a failure caused by an exception uninstalls the service, which also
                    // removes an install made earlier in this same call. A plain error message
                    // leaves the service installed.
                    if (isExceptionOccourred)
                        this.Installator.Uninstall();

                    // The wording depends on this call: a fresh install that fails to start
                    // reports 'installazione', while a restart of an existing service reports
                    // 'avvio'.
                    string message = String.Format("Errore nell'{0} del servizio.{1}{2}",
                        isInstallationPerformed ? "installazione" : "avvio", Environment.NewLine, errorMessage);
                    throw new InvalidOperationException(message);

                }
                //all done

                return null;
            };

            // Both callbacks only restore canWork, because Async itself shows the error dialog
            // before calling the error callback.
            this.UIService.Async(function,
                (object result) => { this.canWork = true; },
                (Exception exception) => { this.canWork = true; });
        }

        /* Command Start/Reboot/Stop Service */
        public ICommand RunServiceCommand { get; internal set; }

        /* PROPERTIES Notifications */
        public bool IsIntervalNotifyType1Selected
        {
            get
            {
                // Each NotifyType has a pair of read-only flags that are refreshed only through
                // SettingsPropertyChangedHandler. If NotifyType1 is neither Interval nor OneTime,
                // both flags of its pair are false.
                return this.AppConfig.NotifyType1 == TimingType.Interval;
            }
        }

        public bool IsEveryDayNotifyType1Selected
        {
            get
            {
                return this.AppConfig.NotifyType1 == TimingType.OneTime;
            }
        }

        public bool IsIntervalNotifyType2Selected
        {
            get
            {
                return this.AppConfig.NotifyType2 == TimingType.Interval;
            }
        }

        public bool IsEveryDayNotifyType2Selected
        {
            get
            {
                return this.AppConfig.NotifyType2 == TimingType.OneTime;
            }
        }
        /* Begin checking PROPERTIES notifications  */
        private void SettingsPropertyChangedHandler(object sender, PropertyChangedEventArgs e)
        {
            // Property names are compared ignoring case; any other AppConfig change raises nothing
            // here.
            if (e.PropertyName.Equals("NotifyType1", StringComparison.InvariantCultureIgnoreCase))
            {
                OnPropertyChanged("IsIntervalNotifyType1Selected");
                OnPropertyChanged("IsEveryDayNotifyType1Selected");
            }
            else
                if (e.PropertyName.Equals("NotifyType2", StringComparison.InvariantCultureIgnoreCase))
                {
                    OnPropertyChanged("IsIntervalNotifyType2Selected");
                    OnPropertyChanged("IsEveryDayNotifyType2Selected");
                }
        }
        /* end checking PROPERTIES notifications  */

        public void ExecuteRunServiceCommand(object obj)
        {
            // Starting or stopping is refused while AppConfig has unsaved changes, so the user is
            // sent to save first, and saving restarts the service.
            if (this.AppConfig.Changed)
            {
                this.UIService.ShowInfo("Rendere effettive le modifiche prima di avviare il servizio.");
                return;
            }

            // Toggles the service: it starts it when InternalIsServiceRunning is false and stops
            // it otherwise. Unlike the save path, canWork is cleared inside the background work
            // rather than before it.
            UIService.Async(() =>
            {
                canWork = false;

                if (!InternalIsServiceRunning)
                {
                    bool isExceptionOccourred = false;
                    string errorMessage = Installator.Start(out isExceptionOccourred);
                    if (!String.IsNullOrEmpty(errorMessage))
                    {
                        // As in the save path, a start failure caused by an exception uninstalls
                        // the service, while a stop failure never does.
                        if (isExceptionOccourred)
                            this.Installator.Uninstall();
                        var message = String.Format("Errore nell'avvio del servizio.{0}{1}", Environment.NewLine, errorMessage);
                        throw new InvalidOperationException(message);
                    }
                }
                else
                {
                    var errorMessage = this.Installator.Stop();
                    if (!String.IsNullOrEmpty(errorMessage))
                    {
                        var message = String.Format("Errore nell'arresto del servizio.{0}{1}", Environment.NewLine, errorMessage);
                        throw new InvalidOperationException(message);
                    }
                }

                return null;  //*** all done
            },
          (object objectResult) => { canWork = true; },
          (Exception exception) => { canWork = true; });
        }

        /// <summary>
        /// Depends only on installation and not on canWork, so this command stays enabled while a
        /// save is running.
        /// </summary>
        public bool CanExecuteRunServiceCommand(object obj)
        {
            return this.IsServiceInstalled;
        }

        /// <summary>
        /// Before installation, only an account and a password are needed and the configuration
        /// checks below are skipped. Once the service is installed, saving needs unsaved changes,
        /// and every selected environment must have both CompanyCode and ApplicationUser.
        /// </summary>
        public bool CanExecuteSaveCommand(object obj)
        {
            //exclusion
            if (!this.canWork)
                return false;

            //install
            if (!this.IsServiceInstalled)
            {
                var password = this.GetPassword(obj);
                return !String.IsNullOrEmpty(this.ServiceUser) && !String.IsNullOrEmpty(password);
            }

            //enable save configuration
            if (this.AppConfig == null || !this.AppConfig.Changed)
                return false;

            //scopes check
            if (this.AppConfig.EnvironmentConfigurations.Any(x => string.IsNullOrEmpty(x.CompanyCode) || string.IsNullOrEmpty(x.ApplicationUser)))
                return false;

            //all done
            return true;
        }

        IList<EnvironmentConfiguration> ICanHandleSelectedEnvironment.EnvironmentConfigurations
        {
            get
            {
                // With no configuration loaded, a fresh empty list is returned, so readers see
                // nothing selected. Writes to it would be lost, which is why AddSelection and
                // RemoveSelection return early in that case.
                if (AppConfig == null)
                    return new List<EnvironmentConfiguration>();

                return AppConfig.EnvironmentConfigurations;
            }
        }

        /// <summary>
        /// Adds an entry unless one with the same name, ignoring case, already exists. Keeping
        /// names unique is what the SingleOrDefault lookups here and in InternalEnvironmentModel
        /// rely on.
        /// </summary>
        void ICanHandleSelectedEnvironment.AddSelection(string envScope)
        {
            if (string.IsNullOrEmpty(envScope))
                throw new ArgumentNullException("envScope");

            if (AppConfig == null)
                return;

            // The cast is needed because EnvironmentConfigurations is implemented explicitly and
            // cannot be reached through this directly.
            ICanHandleSelectedEnvironment @this = this;
            IList<EnvironmentConfiguration> configs = @this.EnvironmentConfigurations;
            if (configs.Any(x => string.Equals(x.Environment, envScope, StringComparison.InvariantCultureIgnoreCase)))
                return;

            configs.Add(new EnvironmentConfiguration { Environment = envScope });
        }

        void ICanHandleSelectedEnvironment.RemoveSelection(string envScope)
        {
            if (string.IsNullOrEmpty(envScope))
                throw new ArgumentNullException("envScope");

            if (AppConfig == null)
                return;

            ICanHandleSelectedEnvironment @this = this;
            IList<EnvironmentConfiguration> configs = @this.EnvironmentConfigurations;
            // SingleOrDefault throws if two entries share the name, which AddSelection prevents
            // for entries it creates; an unknown name makes the call a no-op.
            var toRemove = configs.SingleOrDefault(x => string.Equals(x.Environment, envScope, StringComparison.InvariantCultureIgnoreCase));
            if (toRemove == null)
                return;

            configs.Remove(toRemove);
        }
    } //end class
} //end namespace
