/*
 * Drives the general settings page of a web API Windows service. It loads a WebApiConfigModel and
 * watches its changes to recheck the chosen TCP port and refresh the workflow flag. It exposes
 * commands for save, port refresh, start/stop and a QR code. Save and start/stop run a similar
 * sequence through UIService.Async: write the config, unpack the bundled database template into
 * DbAuthPath when that folder is missing or empty, then install and reboot, or start or stop, the
 * service through Installator. canWork is cleared when that work begins and set again in both the
 * success and failure callbacks.
 */
using FenriVia.Configurator.Models;
using FenriVia.Configurator.ViewModels.Base;
using System;
using System.ComponentModel;
using FenriVia.Configurator.Utilities;
using System.Linq;
using System.Net.NetworkInformation;
using System.Security.Principal;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;
using FenriVia.Configurator.Properties;
using System.IO;
using System.IO.Compression;
using SolraDex.AlyCE.EventServices.Base;

using Newtonsoft.Json;

namespace FenriVia.Configurator.ViewModels
{
    public class GeneralConfigurationViewModel : BaseServiceViewModel<WebApiInstallator>
    {
        private string _portDebug;
        private Brush _portDebugColor;

        public GeneralConfigurationViewModel(IUIService uiService)
            : base(uiService)
        {
            this.SaveCommand = new DelegateCommand(this.ExecuteSaveCommand, this.CanExecuteSaveCommand);
            this.RefreshPortCommand = new DelegateCommand(this.ExecuteRefreshPortCommand, this.CanExecuteRefreshPortCommand);
            this.RunServiceCommand = new DelegateCommand(this.ExecuteRunServiceCommand, this.CanExecuteRunServiceCommand);
            this.QrCodeCommand = new DelegateCommand(this.ExecuteQrCodeCommand, this.CanExecuteQrCodeCommand);

            // InitAppConfig must run before CheckPort, because IsPortFree reads
            // AppConfig.ServerPort.
            InitAppConfig();
            CheckPort();
        }

        public ICommand QrCodeCommand { get; internal set; }

        /// <summary>
        /// Shows a modal QR code dialog built from the server IP and port in the config, owned by
        /// and centred on the main window; the dialog result is not used.
        /// </summary>
        public void ExecuteQrCodeCommand(object obj)
        {
            // il model per la view in output
            var qrModel = new QrCodeModel()
            {
                Url = this.AppConfig.ServerIp,
                Port = this.AppConfig.ServerPort
            };

            QrCodeDialog dialog = new QrCodeDialog(qrModel)
            {
                Owner = Application.Current.MainWindow,
                WindowStartupLocation = WindowStartupLocation.CenterOwner
            };
            var result = dialog.ShowDialog();
        }

        /// <summary>
        /// Enabled only when the service is installed and the config has no unsaved changes, so the
        /// address shown matches the saved config.
        /// </summary>
        public bool CanExecuteQrCodeCommand(object obj)
        {
            return Installator.IsInstalled() && !AppConfig.Changed;
        }

        #region Config
        public WebApiConfigModel AppConfig { get; private set; }

        /// <summary>
        /// AppConfig is assigned only here, so this single subscription keeps port and workflow
        /// state in step with edits for the whole life of the view model.
        /// </summary>
        private void InitAppConfig()
        {
            this.AppConfig = ServiceUtility.LoadWebApiConfigModel();
            this.AppConfig.PropertyChanged += SettingsPropertyChangedHandler;
        }

        private void SettingsPropertyChangedHandler(object sender, PropertyChangedEventArgs e)
        {
            // "ServerPort" is matched ignoring case, while the two auth property names must match
            // exactly.
            if (e.PropertyName.Equals("ServerPort", StringComparison.InvariantCultureIgnoreCase))
            {
                CheckPort();
            }
            else if (e.PropertyName.Equals("AuthWfoEnabled") || e.PropertyName.Equals("AuthBasicEnabled"))
            {
                // IsWorkflowEnabled is derived from both auth flags, so a change to either one
                // must raise it again.
                this.OnPropertyChanged("IsWorkflowEnabled"); //chain the property datachange
            }

        }
        #endregion

        #region PORT

        /// <summary>
        /// True when the port status is unknown, or when the port is busy and the service is not
        /// installed; once the service is installed, a busy port no longer makes this true.
        /// </summary>
        public bool IsNotPortFreeInInstall
        {
            get
            {
                if (!this.IsPortFree.HasValue)
                    return true; // potrebbe darsi un'eccezione nel controllo iniziale.
                return !this.IsPortFree.Value && IsNotServiceInstalled;
            }
        }

        /// <summary>
        /// Null when no port is set, otherwise true when no active local TCP listener uses it. A
        /// non-numeric port is treated as unknown and gives null.
        /// </summary>
        private bool? IsPortFree
        {
            get
            {
                var portString = this.AppConfig.ServerPort;
                if (string.IsNullOrEmpty(portString))
                    return null;
                int port;
                if (!int.TryParse(portString, out port))
                    return null;
                int portNumeric = IPGlobalProperties.GetIPGlobalProperties().GetActiveTcpListeners().Count(x => x.Port == port);

                return portNumeric == 0;
            }
        }

        /// <summary>
        /// When the status is unknown, the text is cleared and the color is left as it was;
        /// otherwise the text and color are set to the busy or free pair. In both cases
        /// IsNotPortFreeInInstall is raised, since it is derived from IsPortFree. Each read of
        /// IsPortFree queries the listeners again.
        /// </summary>
        private void CheckPort() // SettingsPropertyChangedHandler
        {
            if (!this.IsPortFree.HasValue || !this.IsPortFree.HasValue)
            {
                this.PortDebug = null;
                this.OnPropertyChanged("IsNotPortFreeInInstall");
            }
            else
            {
                var portColor = "La porta è in uso";
                var portString = Brushes.DarkOrange;
                if (IsPortFree.Value)
                {
                    portColor = "La porta è libera";
                    portString = Brushes.Green;
                }
                this.PortDebug = portColor;
                this.PortDebugColor = portString;
                this.OnPropertyChanged("IsNotPortFreeInInstall");
            }
        }

        public string PortDebug
        {
            get { return _portDebug; }
            set
            {
                // The Equals guard keeps PropertyChanged from firing when the value does not
                // change; PortDebugColor uses the same guard.
                if (Equals(_portDebug, value))
                    return;

                _portDebug = value;
                OnPropertyChanged("PortDebug");
            }
        }
        public Brush PortDebugColor
        {
            get { return _portDebugColor; }
            set
            {
                if (Equals(_portDebugColor, value))
                    return;

                _portDebugColor = value;
                OnPropertyChanged("PortDebugColor");
            }
        }

        #endregion

        #region RefreshPortCommand

        public ICommand RefreshPortCommand { get; internal set; }

        /// <summary>
        /// Rechecks the port on demand, because other processes can take or release it without any
        /// edit to the config.
        /// </summary>
        public void ExecuteRefreshPortCommand(object obj)
        {
            CheckPort();
        }

        public bool CanExecuteRefreshPortCommand(object obj)
        {
            return true;
        }

        #endregion

        #region Service Group Box

        public bool IsNotServiceInstalled { get { return !IsServiceInstalled; } }

        #endregion Service Group Box

        #region CorsDomains

        /// <summary>
        /// Stored as one space-separated string and shown with one domain per line. The getter
        /// splits on spaces and joins with "\n", so "a.com b.com" shows as two lines; two spaces in
        /// a row give an empty line.
        /// </summary>
        public string CorsDomains
        {
            get
            {
                var value = this.AppConfig.CorsDomains;
                if (string.IsNullOrEmpty(value))
                    return null;

                var arr = value.Split(new[] { ' ' });
                return string.Join("\n", arr);
            }
            set
            {
                // Null or empty is stored as given, without conversion.
                if (string.IsNullOrEmpty(value))
                    AppConfig.CorsDomains = value;
                else
                {
                    // Each "\r\n" or "\n" becomes a space, e.g. "a.com\r\nb.com" is stored as "a.com
                    // b.com".
                    var objValue = value.Replace("\r\n", " ").Replace("\n", " ");
                    this.AppConfig.CorsDomains = objValue;
                }

                OnPropertyChanged("CorsDomains");
            }
        }

        #endregion

        #region Workflow Orchestrator

        /// <summary>
        /// Reads true only when both the Wfo and Basic auth flags are on. Setting true turns both
        /// on; setting false turns off only the Wfo flag and leaves Basic unchanged.
        /// </summary>
        public bool IsWorkflowEnabled
        {
            get { return AppConfig.AuthWfoEnabled && AppConfig.AuthBasicEnabled; }
            set
            {
                AppConfig.AuthWfoEnabled = value;
                if (value)
                    AppConfig.AuthBasicEnabled = value;// setup Basic

                OnPropertyChanged("IsWorkflowEnabled");
                OnPropertyChanged("IsWorkflowDisabled");
            }
        }

        public bool IsWorkflowDisabled
        {
            get { return !IsWorkflowEnabled; }
        }

        #endregion

        #region SaveCommand

        public ICommand SaveCommand { get; internal set; }

        public void ExecuteSaveCommand(object obj)
        {
            // canWork is cleared on the calling thread before the work is queued, so the save
            // command stays disabled until one of the callbacks sets it again.
            this.canWork = false;
            this.UIService.Async(
                    () =>
                    {
                        // The config is written first; on failure an exception sends control to
                        // the failure callback with no install attempt.
                        if (!AppConfig.Save(false))
                        {
                            var errorMsg = string.Format("ATTENZIONE: Errore nel salvataggio della configurazione del servizio.{0}Impossibile installare/avviare il servizio.", Environment.NewLine);
                            throw new InvalidOperationException(errorMsg);
                        }

                        // The template is extracted only when the folder does not exist or has no
                        // files at its top level; a folder that already has files is left alone.
                        var path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, AppConfig.DbAuthPath);
                        if (!System.IO.Directory.Exists(path) || !Directory.GetFiles(path).Any())
                        {
                            try
                            {
                                System.IO.Directory.CreateDirectory(path);
                                byte[] byteArray = Resources.DatabaseTemplate;
                                using (var memStream = new System.IO.MemoryStream(byteArray))
                                {
                                    using (var archive = new ZipArchive(memStream, ZipArchiveMode.Read))
                                    {
                                        archive.ExtractToDirectory(path);
                                    }
                                }
                            }
                            catch (Exception)
                            {
                                // Any failure while creating the folder or extracting the archive
                                // is replaced by this message exception.
                                var errMsg = string.Format("ATTENZIONE: Errore nella decompressione del database.{0}Impossibile avviare il servizio.", Environment.NewLine); ;
                                throw new InvalidOperationException(errMsg);
                            }
                        }

                        // In console mode the work stops after the config and database steps and
                        // leaves the service untouched.
                        if (ServiceUtility.IsServiceInConsoleMode)
                        {
                            return null; // state not changed
                        }

                        bool installedService = false;
                        if (!Installator.IsInstalled())
                        {
                            // unico controllo sulle credenziali
                            Regex rgx = new Regex("^.*(\\\\)");
                            // The greedy pattern requires a backslash and captures everything up
                            // to the last one. For example, ".\svc" gives ".\" and "DOM\svc" gives
                            // "DOM\"; a name without a backslash throws.
                            var match = rgx.Match(ServiceUser);
                            if (!match.Success)
                                throw new Exception("Account inserito non valido. Digitare 'DOMINIO\\USERNAME'");

                            var pass = this.GetPassword(obj);

                            // BootMode.ScValue
                            installedService = Installator.Install(BootMode.ScValue, this.ServiceUser, pass);
                            if (!installedService)
                            {
                                var errMsg = string.Format("Si è verificato un errore nell'installazione del servizio.{0}Verificare le credenziali inserite.", Environment.NewLine);
                                throw new InvalidOperationException(errMsg);
                            }

                            var groupMatch = match.Groups[0].Value;
                            var fixedUser = ServiceUser;
                            if (string.Equals(@".\", groupMatch, StringComparison.InvariantCultureIgnoreCase))
                                fixedUser = fixedUser.Replace(groupMatch, string.Concat(Environment.MachineName, @"\"));

                            Installator.TrySetUserLogonAsServiceRight(fixedUser);
                        }

                        // automaticamente riavvio il servizio
                        bool installed = false;
                        // Reboot runs for both new and existing installations, and a non-empty
                        // report means failure. The installed flag decides whether to uninstall
                        // before throwing, and the message names installation or start depending
                        // on whether this call installed the service.
                        var restartReport = Installator.Reboot(out installed);
                        if (!string.IsNullOrEmpty(restartReport))
                        {
                            // imposto il servizio come  disinstallato
                            if (installed)
                                Installator.Uninstall();

                            var errMsg = string.Format("Errore nell'{0} del servizio.{1}{2}", installedService ? "installazione" : "avvio", Environment.NewLine, restartReport);
                            throw new InvalidOperationException(errMsg);
                        }

                        return null; // state not changed
                    },
                    (object result) => // Success
                    {
                        this.canWork = true;
                    },
                    (Exception exception) => // Failure
                    {
                        this.canWork = true;
                    }
                );
        }

        /// <summary>
        /// Always false while canWork is cleared. Before installation it needs a user, a password,
        /// an IP, a port and a port known to be free. After installation it needs only unsaved
        /// config changes with the IP and port set.
        /// </summary>
        public bool CanExecuteSaveCommand(object obj)
        {
            if (!this.canWork)
                return false;

            if (IsNotServiceInstalled)
            {
                var pass = this.GetPassword(obj);
                return !string.IsNullOrEmpty(ServiceUser)
                    && !string.IsNullOrEmpty(pass)
                    && !string.IsNullOrEmpty(AppConfig.ServerIp)
                    && !string.IsNullOrEmpty(AppConfig.ServerPort)
                    && this.IsPortFree.HasValue && this.IsPortFree.Value;
            }
            else
            {
                return AppConfig.Changed && !string.IsNullOrEmpty(AppConfig.ServerIp) && !string.IsNullOrEmpty(AppConfig.ServerPort);
            }
        }

        #endregion

        #region RunServiceCommand

        public ICommand RunServiceCommand { get; internal set; }

        /// <summary>
        /// Refuses with a message while the config has unsaved edits; otherwise it toggles the
        /// service, starting it when it is not running and stopping it when it is.
        /// </summary>
        public void ExecuteRunServiceCommand(object obj)
        {
            if (this.AppConfig.Changed)
            {
                this.UIService.ShowInfo("Rendere effettive le modifiche prima di avviare il servizio.");
            }
            else // fire & forget
            {
                this.UIService.Async(
                () =>
                {
                    this.canWork = false;
                    // The config is written only when the ini file does not exist yet; an existing
                    // file is kept as it is.
                    if (!WebApi.Shared.CServerConfig.FileIniExist())
                    {
                        if (!AppConfig.Save(false))
                        {
                            var errorMsg = String.Format("ATTENZIONE: Errore nel salvataggio della configurazione del servizio.{0}Impossibile avviare il servizio.", Environment.NewLine);
                            throw new InvalidOperationException(errorMsg);
                        }
                    }

                    var path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, AppConfig.DbAuthPath);
                    if (!System.IO.Directory.Exists(path) || !Directory.GetFiles(path).Any())
                    {
                        try
                        {
                            System.IO.Directory.CreateDirectory(path);
                            byte[] byteArray = Resources.DatabaseTemplate;
                            using (var memStream = new System.IO.MemoryStream(byteArray))
                            {
                                using (var archive = new ZipArchive(memStream, ZipArchiveMode.Read))
                                {
                                    archive.ExtractToDirectory(path);
                                }
                            }
                        }
                        catch (Exception)
                        {
                            var errMsg = String.Format("ATTENZIONE: Errore nella decompressione del database.{0}Impossibile avviare il servizio.", Environment.NewLine); ;
                            throw new InvalidOperationException(errMsg);
                        }
                    }

                    // When a start fails, a service reported as installed is uninstalled before
                    // the error is thrown; a failed stop is only reported.
                    if (!InternalIsServiceRunning)
                    {
                        bool installed = false;
                        var startReport = Installator.Start(out installed);
                        if (!String.IsNullOrEmpty(startReport))
                        {
                            // imposto il servizio come  disinstallato
                            if (installed)
                                Installator.Uninstall();

                            var errMsg = string.Format("Errore nell'avvio del servizio.{0}{1}", Environment.NewLine, startReport);
                            throw new InvalidOperationException(errMsg);
                        }
                    }
                    else
                    {
                        var stopReport = Installator.Stop();
                        if (!string.IsNullOrEmpty(stopReport))
                        {
                            var errMsg = string.Format("Errore nell'arresto del servizio.{0}{1}", Environment.NewLine, stopReport);
                            throw new InvalidOperationException(errMsg);
                        }
                    }

                    return null;
                },
                (object objectResult) => // Success
                {
                    this.canWork = true;
                },
                (Exception exception) => // Failure
                {
                    this.canWork = true;
                }
            );

            }
        }

        /// <summary>
        /// Enabled whenever the service is installed; unlike save, this does not check canWork.
        /// </summary>
        public bool CanExecuteRunServiceCommand(object obj)
        {
            return InternalIsServiceInstalled;
        }

        #endregion
    }
}
