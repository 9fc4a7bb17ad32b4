namespace FenriVia.Configurator.Utilities
{
    using System;
    using System.Diagnostics;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.ServiceProcess;
    using FenriVia.Configurator.ViewModels.Support;

    /// <summary>
    /// Installs, starts, stops and removes one Windows service (sc.exe and the service
    /// controller); the service's name and program come from the concrete class. A report string
    /// that is not empty tells why an operation failed.
    /// </summary>
    public abstract class BaseServiceInstallator
    {
        private static readonly TimeSpan WaitTimeout = TimeSpan.FromSeconds(30);

        /// <summary>Name the service is registered under.</summary>
        public abstract string ServiceName { get; }

        /// <summary>File name of the service program, in the configurator's folder.</summary>
        public abstract string ExeFileName { get; }

        public string ExeFilePath
        {
            get { return Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), ExeFileName); }
        }

        public bool IsInstalled()
        {
            try
            {
                return ServiceController.GetServices().Any(s => string.Equals(s.ServiceName, ServiceName, StringComparison.OrdinalIgnoreCase));
            }
            catch (Exception)
            {
                return false;
            }
        }

        public bool IsStarted()
        {
            if (!IsInstalled())
                return false;
            using (var controller = new ServiceController(ServiceName))
                return controller.Status == ServiceControllerStatus.Running;
        }

        /// <summary>Registers the service under the given account with the given start type.</summary>
        public bool Install(ServiceUtility.ScStartupMode startupMode, string userName, string password)
        {
            var arguments = string.Format("create \"{0}\" binPath= \"\\\"{1}\\\"\" start= {2} obj= \"{3}\" password= \"{4}\"",
                ServiceName, ExeFilePath, ToScStart(startupMode), userName, password);
            return RunSc(arguments) == 0 && IsInstalled();
        }

        public bool Uninstall()
        {
            if (!IsInstalled())
                return true;
            if (IsStarted())
                Stop();
            return RunSc(string.Format("delete \"{0}\"", ServiceName)) == 0;
        }

        /// <summary>Starts the service; installed tells whether it is installed when the start fails.</summary>
        public string Start(out bool installed)
        {
            installed = IsInstalled();
            if (!installed)
                return string.Format("Servizio '{0}' non installato.", ServiceName);
            try
            {
                using (var controller = new ServiceController(ServiceName))
                {
                    if (controller.Status != ServiceControllerStatus.Running)
                    {
                        controller.Start();
                        controller.WaitForStatus(ServiceControllerStatus.Running, WaitTimeout);
                    }
                }
                return string.Empty;
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }

        public string Stop()
        {
            if (!IsInstalled())
                return string.Empty;
            try
            {
                using (var controller = new ServiceController(ServiceName))
                {
                    if (controller.Status != ServiceControllerStatus.Stopped)
                    {
                        controller.Stop();
                        controller.WaitForStatus(ServiceControllerStatus.Stopped, WaitTimeout);
                    }
                }
                return string.Empty;
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }

        /// <summary>Stops the service if it runs and starts it again.</summary>
        public string Reboot(out bool installed)
        {
            installed = IsInstalled();
            var report = Stop();
            if (!string.IsNullOrEmpty(report))
                return report;
            return Start(out installed);
        }

        /// <summary>Account the installed service runs under (the service's ObjectName).</summary>
        public string GetInstallationUsername()
        {
            return QueryConfig("SERVICE_START_NAME");
        }

        public ServiceUtility.ScStartupMode GetStartupMode()
        {
            var startType = QueryConfig("START_TYPE") ?? string.Empty;
            if (startType.Contains("DELAYED"))
                return ServiceUtility.ScStartupMode.DelayedAuto;
            if (startType.Contains("AUTO"))
                return ServiceUtility.ScStartupMode.Auto;
            if (startType.Contains("DISABLED"))
                return ServiceUtility.ScStartupMode.Disabled;
            return ServiceUtility.ScStartupMode.Demand;
        }

        /// <summary>Grants the account the right to log on as a service; true when it holds it.</summary>
        public bool TrySetUserLogonAsServiceRight(string userName)
        {
            try
            {
                return LSAWrapper.SetRight(userName, LocalSecurityAuthorityRights.LogonAsService);
            }
            catch (Exception)
            {
                return false;
            }
        }

        private static string ToScStart(ServiceUtility.ScStartupMode mode)
        {
            switch (mode)
            {
                case ServiceUtility.ScStartupMode.Auto: return "auto";
                case ServiceUtility.ScStartupMode.DelayedAuto: return "delayed-auto";
                case ServiceUtility.ScStartupMode.Disabled: return "disabled";
                default: return "demand";
            }
        }

        /// <summary>A value of "sc qc" (e.g. START_TYPE), or null when the service can't be queried.</summary>
        private string QueryConfig(string key)
        {
            string output;
            if (RunSc(string.Format("qc \"{0}\"", ServiceName), out output) != 0)
                return null;
            var line = output.Split('\n').FirstOrDefault(l => l.Trim().StartsWith(key, StringComparison.OrdinalIgnoreCase));
            if (line == null)
                return null;
            var value = line.Substring(line.IndexOf(':') + 1).Trim();
            // START_TYPE reads like "2   AUTO_START  (DELAYED)": the words after the number.
            return key == "START_TYPE" ? value.Substring(value.IndexOf(' ') + 1).Trim() : value;
        }

        private static int RunSc(string arguments)
        {
            string output;
            return RunSc(arguments, out output);
        }

        private static int RunSc(string arguments, out string output)
        {
            var info = new ProcessStartInfo("sc.exe", arguments)
            {
                UseShellExecute = false,
                CreateNoWindow = true,
                RedirectStandardOutput = true
            };
            try
            {
                using (var process = Process.Start(info))
                {
                    output = process.StandardOutput.ReadToEnd();
                    process.WaitForExit();
                    return process.ExitCode;
                }
            }
            catch (Exception ex)
            {
                output = ex.Message;
                return -1;
            }
        }
    }

    /// <summary>The web API service (SolnoVio.exe).</summary>
    public class WebApiInstallator : BaseServiceInstallator
    {
        public override string ServiceName
        {
            get { return "SolnoVio"; }
        }

        public override string ExeFileName
        {
            get { return "SolnoVio.exe"; }
        }
    }

    /// <summary>The JalvotroMonitor events service.</summary>
    public class JalvotroMonitorInstallator : BaseServiceInstallator
    {
        public override string ServiceName
        {
            get { return "JalvotroMonitorEventService"; }
        }

        public override string ExeFileName
        {
            get { return "JalvotroMonitorEventService.exe"; }
        }
    }
}
