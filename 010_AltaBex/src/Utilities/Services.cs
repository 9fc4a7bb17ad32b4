/*
 * Queries and controls Windows services, mostly by running sc.exe commands inside PowerShell
 * started with the runas verb and waiting for it to exit. Status checks redirect the sc.exe output
 * to status.txt under the normalized path, scan it for keywords and delete it afterwards.
 * Installation is checked through ServiceController instead. The start, stop, restart and install
 * actions guard themselves with these checks, and most methods swallow every exception, reporting
 * problems only through a return value or not at all.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.ServiceProcess;

namespace AltaBex.Utilities
{
    static class Services
    {
        /// <summary>
        /// Doubles single quotes so the value stays inside a PowerShell single-quoted string; for
        /// example, a'b becomes a''b. A null value gives null, which interpolates as an empty
        /// string.
        /// </summary>
        private static string EscapeArgument(string value)
        {
            return value?.Replace("'", "''");
        }

        /// <summary>
        /// Acts only when the service is installed and its configuration check passes; it then sets
        /// the start mode and starts the service in one PowerShell run. It returns false after
        /// running the commands, and true when nothing ran or an exception occurred.
        /// </summary>
        public static bool StartService(string servicename, string startMode="auto")
        {
            if (servicename == null) throw new ArgumentNullException(nameof(servicename));

            bool retVal = true;
            try
            {
                if (ChkServiceIsInstalled(servicename))
                {
                    if (ChkServiceIsActive(servicename))
                    {
                        // The space after start= belongs to the sc.exe syntax, and the \\. prefix
                        // targets the local machine.
                        string script = $"sc.exe \\\\. config '{EscapeArgument(servicename)}' start= '{EscapeArgument(startMode)}' \n";
                        script += $"sc.exe \\\\. start '{EscapeArgument(servicename)}' \n";                     
                        // The runas verb asks the shell to launch PowerShell elevated, so each
                        // call may raise a consent prompt.
                        ProcessStartInfo psi = new ProcessStartInfo("powershell.exe", script) { Verb = "runas" };
                        var proc = Process.Start(psi);
                        proc?.WaitForExit();
                        retVal = false;
                    }
                }
            }
            catch (Exception)
            {
            }

            return (retVal);
        }

        /// <summary>
        /// Stops the service only when ChkServiceIsRun reports it running; errors are ignored and
        /// nothing is returned.
        /// </summary>
        public static void StopService(string servicename)
        {
            try
            {
                if (ChkServiceIsRun(servicename))
                { 
                    string script = $"sc.exe \\\\. stop '{EscapeArgument(servicename)}'\n";
                    ProcessStartInfo psi = new ProcessStartInfo("powershell.exe", script) { Verb = "runas" };
                    Process.Start(psi)?.WaitForExit();
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Stops a running service, waits until it has fully stopped, then starts it; a service
        /// that was not running is simply started.
        /// </summary>
        public static void RestartService(string servicename)
        {
            try
            {
                if (ChkServiceIsRun(servicename))
                {
                    string script = $"sc.exe \\\\. stop '{EscapeArgument(servicename)}'\n";
                    ProcessStartInfo psi = new ProcessStartInfo("powershell.exe", script) { Verb = "runas" };
                    Process.Start(psi)?.WaitForExit();
                    // sc.exe stop returns while the service may still be shutting down.
                    using (var sc = new ServiceController(servicename))
                    {
                        if (sc.Status == ServiceControllerStatus.StopPending)
                            sc.WaitForStatus(ServiceControllerStatus.Stopped);
                    }
                }
                // Start is attempted even when the service was not running before.
                string scriptStart = $"sc.exe \\\\. start '{EscapeArgument(servicename)}'\n";
                ProcessStartInfo psiStart = new ProcessStartInfo("powershell.exe", scriptStart) { Verb = "runas" };
                Process.Start(psiStart)?.WaitForExit();
            }
            catch
            {
            }
        }


        /// <summary>
        /// When the service is not running, sets it to start automatically and starts it. It has no
        /// try/catch of its own, so a failure to launch PowerShell reaches the caller.
        /// </summary>
        internal static void EnableStartService(string v)
        {
            if (!ChkServiceIsRun(v))
            {
                string script = $"sc.exe \\\\. config '{EscapeArgument(v)}' start= auto \n";
                script += $"sc.exe \\\\. start '{EscapeArgument(v)}' \n";
                ProcessStartInfo psi = new ProcessStartInfo("powershell.exe", script) { Verb = "runas" };
                var proc = Process.Start(psi);
                proc?.WaitForExit();
            }
        }

        /**
         * Controlla se il servizio è stato installato
         */
        public static bool ChkServiceIsInstalled(string servicename)
        {
            var fInstalled = false;
            try
            {
                // Matches on the service name, not the display name, using case-sensitive
                // equality.
                var found = ServiceController.GetServices()
                     .FirstOrDefault(s => s.ServiceName == servicename);
                fInstalled = found != null;
            }
            catch (Exception)
            {
                // ignored
            }

            var retVal = (fInstalled);
            return (retVal);
        }

        /**
         * Controlla se il servizio è in run
         */
        public static bool ChkServiceIsRun(string servicename)
        {
            // True only when a RUNNING line appears before any FAILED line in the sc query output,
            // because the scan stops at the first of the two.
            var retVal = false;

            try
            {
                // The sc.exe output is redirected into status.txt and read back after the process
                // exits.
                string script = $"sc.exe \\\\. query '{EscapeArgument(servicename)}' > '";
                script += $"{Common.GetNormalizeVBRPath()}status.txt' \n";
                ProcessStartInfo psi = new ProcessStartInfo("powershell.exe", script)
                {
                    Verb = "runas"
                };
                Process.Start(psi)?.WaitForExit();                
                
                try
                {
                    bool fRun = false;
                    bool fFail = false;
                    foreach (var line in File.ReadAllLines(Common.GetNormalizeVBRPath() + "status.txt"))
                    {
                        if (line.Contains("RUNNING"))
                        {
                            fRun = true;
                            break;
                        }
                        if (line.Contains("FAILED"))
                        {
                            fFail = true;
                            break;
                        }
                    }

                    retVal = fRun & !fFail;
                }
                finally
                {
                    // The file is deleted even when reading fails. A missing file makes
                    // ReadAllLines throw, and the outer catch turns that into false.
                    File.Delete(Common.GetNormalizeVBRPath()+"status.txt");
                }

            }
            catch
            {
            }
            
            return (retVal);
        }

        /// <summary>
        /// Reads the service configuration with sc qc and returns true unless a line containing
        /// DISABLED, FAILED or 1060 is found. Any exception also yields false.
        /// </summary>
        public static bool ChkServiceIsActive(string servicename)
        {
            var retVal = false;

            try
            {
                string script = $"sc.exe \\\\. qc '{EscapeArgument(servicename)}' > '";
                script += $"{Common.GetNormalizeVBRPath()}status.txt' \n";
                ProcessStartInfo psi = new ProcessStartInfo("powershell.exe", script)
                {
                    Verb = "runas"
                };
                Process.Start(psi)?.WaitForExit();

                try
                {
                    bool fDisabled = false;
                    bool fFail = false;
                    foreach (var line in File.ReadAllLines(Common.GetNormalizeVBRPath() + "status.txt"))
                    {
                        if (line.Contains("DISABLED"))
                        {
                            fDisabled = true;
                            break;
                        }
                        if (line.Contains("FAILED") || line.Contains("1060"))
                        {
                            fFail = true;
                            break;
                        }
                    }

                    retVal = !fDisabled & !fFail;
                }
                finally
                {
                    File.Delete(Common.GetNormalizeVBRPath() + "status.txt");
                }
            }
            catch 
            {
            }

            return (retVal);
        }

        /// <summary>
        /// Creates the service pointing at RdpClient\RdpService.exe under the normalized path, with
        /// delayed automatic start, unless a service of that name already exists. The nested
        /// escapes put double quotes around the executable path inside the binPath value.
        /// </summary>
        public static void InstallDispatcherService(string service)
        {
            try
            {
                if (ChkServiceIsInstalled(service))
                    return;
                
                string script = $"sc.exe \\\\. create '{EscapeArgument(service)}' binPath= '";
                script += $"\\\\\\\"{Common.GetNormalizeVBRPath()}RdpClient\\RdpService.exe\\\\\\\" ' DisplayName= '{EscapeArgument(service)}' start= delayed-auto\n";
                ProcessStartInfo psi = new ProcessStartInfo("powershell.exe", script)
                { 
                    Verb = "runas"
                };
                Process.Start(psi)?.WaitForExit();
            }
            catch (Exception)
            {
               
            }

        }
    }
}
