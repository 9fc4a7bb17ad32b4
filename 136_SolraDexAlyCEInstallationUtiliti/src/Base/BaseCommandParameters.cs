/*
 * Declares the command-line options shared by the service installers: four action switches,
 * account and start-mode settings, console and debug switches, and three naming options. Derived
 * classes supply a default description, display name and service name, and the naming properties
 * return those defaults whenever no value was given.
 */
using CommandLine;

namespace SolraDex.AlyCE.InstallationUtilities.Base
{
    public abstract class BaseCommandParameters : ICommandParameters
    {
        [Option("install", Required = false, DefaultValue = false, HelpText = "Install service")]
        public bool InstallService { get; set; }

        [Option("uninstall", Required = false, DefaultValue = false, HelpText = "Unistall service")]
        public bool UninstallService { get; set; }

        [Option("start", Required = false, DefaultValue = false, HelpText = "Start service")]
        public bool StartService { get; set; }

        [Option("stop", Required = false, DefaultValue = false, HelpText = "Stop service")]
        public bool StopService { get; set; }

        /// <summary>
        /// LocalSystem becomes the obj= account passed to sc.exe create when no account is given.
        /// </summary>
        [Option("account", Required = false, DefaultValue = "LocalSystem", HelpText = "Service account name")]
        public string ServiceAccount { get; set; }

        [Option("password", Required = false, DefaultValue = "", HelpText = "Service account password")]
        public string ServiceAccountPwd { get; set; }

        /// <summary>
        /// The value is passed unchanged to sc.exe create as the start= argument; the listed modes
        /// are not checked here.
        /// </summary>
        [Option("startmode", Required = false, DefaultValue = "demand", HelpText = "Service start mode ['auto', 'demand', 'disabled', 'delayed-auto']")]
        public string ServiceStartMode { get; set; }

        [Option("asconsole", Required = false, DefaultValue = false, HelpText = "Start as console mode")]
        public bool AsConsoleMode { get; set; }

        [Option("debugmode", Required = false, DefaultValue = false, HelpText = "Debug mode switch.")]
        public bool DebugMode { get; set; }

        /// <summary>
        /// Holds whatever the parser set; null or empty means the derived default is read instead.
        /// </summary>
        private string _serviceDescription;
        [Option("description", Required = false, DefaultValue = "", HelpText = "Service description")]
        public string ServiceDescription
        {
            get
            {
                // The default is computed on each read, so a parsed empty --description reads back
                // as GetDefaultServiceDescription().
                return string.IsNullOrEmpty(_serviceDescription) ? GetDefaultServiceDescription() : _serviceDescription;
            }
            set
            {
                _serviceDescription = value;
            }
        }

        private string _serviceDisplayName;
        [Option("displayname", Required = false, DefaultValue = "", HelpText = "Service display name")]
        public string ServiceDisplayName
        {
            get
            {
                return string.IsNullOrEmpty(_serviceDisplayName) ? GetDefaultServiceDisplayName() : _serviceDisplayName;
            }
            set
            {
                _serviceDisplayName = value;
            }
        }

        private string _serviceName;
        [Option("servicename", Required = false, DefaultValue = "", HelpText = "Service name")]
        public string ServiceName
        {
            get
            {
                // ServiceName drives every lookup and sc.exe call made from Startup, so a subclass
                // default has to match the name the service is registered under.
                return string.IsNullOrEmpty(_serviceName) ? GetDefaultServiceName() : _serviceName;
            }
            set
            {
                _serviceName = value;
            }
        }

        public abstract string GetDefaultServiceDescription();

        public abstract string GetDefaultServiceDisplayName();

        public abstract string GetDefaultServiceName();
    }
}
