/*
 * Installs, removes, starts, stops and queries Windows services, mostly by building sc.exe command
 * lines and running them through an elevated PowerShell process whose path is found by scanning
 * the system folder. Arguments sit in PowerShell single-quoted strings, so values pass through
 * EscapeForPowershell first. Status checks have sc.exe write to status.txt in the application
 * directory, read it back and delete it, so those checks share one file and must not run
 * concurrently. Startup picks one action from the parsed parameters or hands off to a startup
 * handler.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceProcess;
using SolraDex.AlyCE.InstallationUtilities.Base;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.InstallationUtilities
{
    public static class ServiceUtility
    {
        private static readonly ILogManager Logger = Common.Diagnostics.LogManager.Current;
        /// <summary>
        /// Directory of the executing assembly plus a trailing backslash, computed once at type
        /// initialisation; GetNormalizeAppPath falls back to it.
        /// </summary>
        public static readonly string DefaultPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
                                                    + @"\";

        /// <summary>
        /// Returns false without acting when the service is missing or IsServiceActive rejects it;
        /// otherwise starts it and sets its start type to startMode, which defaults to auto.
        /// Exceptions are logged and rethrown.
        /// </summary>
        public static bool StartService(string serviceName, string startMode = "auto")
        {
            if (serviceName == null) throw new ArgumentNullException("serviceName");

            try
            {

                if (!IsServiceInstalled(serviceName) || !IsServiceActive(serviceName))
                {
                    if (Logger.IsInfoEnabled()) { string message = string.Format("Start failed: '{0}' service is not installed", serviceName); Logger.Info(message); };
                    return false;
                }

                InternalStartService(serviceName, startMode);
                return true;
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("StartService error: ", e);
                throw;
            }
        }

        /// <summary>
        /// Builds one PowerShell argument holding sc.exe start and, when startMode is given, a
        /// following sc.exe config line; e.g. name X with mode auto gives start 'X' then config 'X'
        /// start=auto, separated by a newline. A null startMode, as RestartService passes, leaves
        /// the start type unchanged.
        /// </summary>
        private static void InternalStartService(string serviceName, string startMode = null)
        {
            if (string.IsNullOrEmpty(serviceName)) throw new ArgumentNullException("serviceName");

            string cmd = string.Format("sc.exe \\\\. start '{0}' \n", EscapeForPowershell(serviceName));
            if (!string.IsNullOrEmpty(startMode)) cmd += string.Format("sc.exe \\\\. config '{0}' start={1} \n", EscapeForPowershell(serviceName), startMode);

            // The runas verb asks the shell to launch PowerShell elevated, and waiting for exit
            // keeps the caller from moving on before sc.exe finishes; Process.Start can return
            // null, leaving nothing to wait for.
            var myProcess = Process.Start(new ProcessStartInfo(GetPowershellInstallationPath(), cmd) { Verb = "runas" });
            if (myProcess != null) myProcess.WaitForExit();
        }



        /// <summary>
        /// Returns false when the service is missing or IsServiceRun does not report it running;
        /// otherwise issues sc.exe stop without waiting for the stopped state.
        /// </summary>
        public static bool StopService(string serviceName)
        {
            if (serviceName == null) throw new ArgumentNullException("serviceName");

            try
            {
                if (!IsServiceInstalled(serviceName) || !IsServiceRun(serviceName))
                {
                    if (Logger.IsInfoEnabled()) { string message = string.Format("Start failed: '{0}' service is not installed", serviceName); Logger.Info(message); };
                    return false;
                }

                InternalStopService(serviceName);
                return true;
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("StopService error: ", e);
                throw;
            }

        }

        private static void InternalStopService(string serviceName)
        {
            if (string.IsNullOrEmpty(serviceName)) throw new ArgumentNullException("serviceName");

            string cmd = string.Format("sc.exe \\\\. stop '{0}'{1}", EscapeForPowershell(serviceName), "\n");

            var myProcess = Process.Start(new ProcessStartInfo(GetPowershellInstallationPath(), cmd) { Verb = "runas" });
            if (myProcess != null) myProcess.WaitForExit();
        }

        /// <summary>
        /// Unlike StartService, this checks only installation, not IsServiceActive. A running
        /// service is stopped first; a stopped one is just started, and no start mode is passed, so
        /// the start type is kept.
        /// </summary>
        public static bool RestartService(string serviceName)
        {
            if (serviceName == null) throw new ArgumentNullException("serviceName");

            if (!IsServiceInstalled(serviceName))
            {
                if (Logger.IsInfoEnabled()) { string message = string.Format("Restart failed: '{0}' service is not installed", serviceName); Logger.Info(message); };
                return false;
            }

            try
            {
                if (IsServiceRun(serviceName))
                {
                    InternalStopService(serviceName);
                    // sc.exe stop returns while the service may still be shutting down, and a start
                    // sent then is refused.
                    var service = GetService(serviceName);
                    // Waiting is bounded to 30 seconds; WaitForStatus throws on timeout, which the
                    // catch logs and rethrows.
                    if (service != null && service.Status == ServiceControllerStatus.StopPending) service.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30));
                }
                InternalStartService(serviceName);
                return true;
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("RestartService error: ", e);
                throw;

            }

        }



        /// <summary>
        /// Marks the service for deletion with sc.exe delete and returns true once the process
        /// exits, whatever sc.exe reported.
        /// </summary>
        internal static bool DeleteService(string serviceName)
        {
            if (serviceName == null) throw new ArgumentNullException("serviceName");

            string cmd = string.Format("sc.exe \\\\. delete '{0}'{1}", EscapeForPowershell(serviceName), "\n");
            var myProcess = Process.Start(new ProcessStartInfo(GetPowershellInstallationPath(), cmd) { Verb = "runas" });
            if (myProcess != null) myProcess.WaitForExit();

            return true;
        }

        /// <summary>
        /// Exact, case-sensitive match on the service key name across all listed services; display
        /// names are not compared.
        /// </summary>
        public static bool IsServiceInstalled(string serviceName)
        {
            if (serviceName == null) throw new ArgumentNullException("serviceName");

            try
            {
                return ServiceController.GetServices().FirstOrDefault(s => s.ServiceName == serviceName) != null;
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("IsServiceInstalled error: ", e);
                throw;
            }
        }

        /// <summary>
        /// Has sc.exe query redirect its output into status.txt in the application directory, then
        /// reads the non-empty lines in order: the first containing RUNNING gives true, the first
        /// containing FAILED gives false, and neither gives false. The redirection runs inside the
        /// elevated PowerShell process, which writes the file.
        /// </summary>
        public static bool IsServiceRun(string servicename)
        {
            if (servicename == null) throw new ArgumentNullException("servicename");

            try
            {
                string cmd = string.Format("sc.exe \\\\. query '{0}' > '", EscapeForPowershell(servicename));
                cmd += string.Format("{0}status.txt' \n", EscapeForPowershell(GetNormalizeAppPath()));


                var myProcess = Process.Start(new ProcessStartInfo(GetPowershellInstallationPath(), cmd) { Verb = "runas" });

                if (myProcess != null) myProcess.WaitForExit();


                try
                {
                    bool running = false;
                    bool fail = false;
                    // A missing file, e.g. when PowerShell did not launch, makes ReadAllLines
                    // throw; the outer catch logs and rethrows it.
                    foreach (var line in File.ReadAllLines(GetNormalizeAppPath() + "status.txt").Where(line => line.Length > 0))
                    {
                        if (line.Contains("RUNNING"))
                        {
                            running = true;
                            break;
                        }
                        if (line.Contains("FAILED"))
                        {
                            fail = true;
                            break;
                        }
                    }
                    return running && !fail;
                }
                finally
                {
                    // Deleting in finally keeps a stale result from being read by the next
                    // IsServiceRun or IsServiceActive call, which use the same file.
                    string fileName = GetNormalizeAppPath() + "status.txt";
                    File.Delete(fileName);
                }
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("IsServiceRun error: ", e);
                throw;
            }


        }

        /// <summary>
        /// Same file round trip as IsServiceRun but with sc.exe qc, which prints the service
        /// configuration. A line containing DISABLED, FAILED or 1060 makes the result false; output
        /// with none of them counts as active.
        /// </summary>
        public static bool IsServiceActive(string servicename)
        {
            if (servicename == null) throw new ArgumentNullException("servicename");

            try
            {
                string cmd = string.Format("sc.exe \\\\. qc '{0}' > '", EscapeForPowershell(servicename));
                cmd += string.Format("{0}status.txt' \n", EscapeForPowershell(GetNormalizeAppPath()));


                var myProcess = Process.Start(new ProcessStartInfo(GetPowershellInstallationPath(), cmd) { Verb = "runas" });

                if (myProcess != null) myProcess.WaitForExit();

                try
                {
                    bool disable = false;
                    bool fail = false;
                    foreach (var line in File.ReadAllLines(GetNormalizeAppPath() + "status.txt").Where(line => line.Length > 0))
                    {
                        if (line.Contains("DISABLED"))
                        {
                            disable = true;
                            break;
                        }
                        if (line.Contains("FAILED") || line.Contains("1060"))
                        {
                            fail = true;
                            break;
                        }
                    }
                    return !disable && !fail;
                }
                finally
                {
                    string fileName = GetNormalizeAppPath() + "status.txt";
                    File.Delete(fileName);
                }
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("IsServiceActive error: ", e);
                throw;
            }


        }
       
        /// <summary>
        /// Returns true at once if a service named parameters.ServiceName exists, without changing
        /// its configuration, and false if the executable is not found. Otherwise runs sc.exe
        /// create with binPath, DisplayName, start type and account, then sc.exe description as a
        /// second elevated process; true then means both commands ran, as their output is not read.
        /// </summary>
        public static bool InstallService(ICommandParameters parameters, string exeFileName, string filePath = null)
        {
            if (parameters == null) throw new ArgumentNullException("parameters");
            if (string.IsNullOrEmpty(exeFileName)) throw new ArgumentNullException("exeFileName");
            
            try
            {
                var name = parameters.ServiceName;

                if (IsServiceInstalled(name))
                {
                    if (Logger.IsInfoEnabled()) { Logger.Info("Service '{0}' already installed", name); };
                    return true;
                }

                // With no filePath the executable is looked up in the application directory, e.g.
                // C:\App\ plus Svc.exe.
                var fullpath = GetExeFullPath(filePath, exeFileName);
                if (!File.Exists(fullpath))
                {
                    if (Logger.IsErrorEnabled()) { Logger.Error("Installation error: boot service file '{0}' not found!", fullpath); };
                    return false;
                }

                string cmd = string.Format("sc.exe \\\\. create '{0}' binPath= '", EscapeForPowershell(name));
                // The image path carries escaped double quotes so that it is stored quoted.
                cmd += string.Format("\\\\\\\"{0}\\\\\\\"' DisplayName= '{1}' start= '{2}'", EscapeForPowershell(fullpath), EscapeForPowershell(parameters.ServiceDisplayName), EscapeForPowershell(parameters.ServiceStartMode));
                cmd += string.Format(" obj= '{0}'", EscapeForPowershell(parameters.ServiceAccount));
                if (!string.IsNullOrEmpty(parameters.ServiceAccountPwd)) { cmd += string.Format(" password= '{0}'", EscapeForPowershell(parameters.ServiceAccountPwd)); }

                var myInstallProcess = Process.Start(new ProcessStartInfo(GetPowershellInstallationPath(), cmd) { Verb = "runas" });
                if (myInstallProcess != null) myInstallProcess.WaitForExit();

                // Reading ServiceDescription applies the subclass default when none was given.
                cmd = string.Format("sc.exe description '{0}' '{1}'", EscapeForPowershell(name), EscapeForPowershell(parameters.ServiceDescription));
                var myProcess = Process.Start(new ProcessStartInfo(GetPowershellInstallationPath(), cmd) { Verb = "runas" });
                if (myProcess != null) myProcess.WaitForExit();

                return true;
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("Install service error: ", e);
                throw;
            }

        }

        /// <summary>
        /// Doubles the ASCII single quote and four typographic single-quote characters, since
        /// PowerShell treats all of them as single-quote delimiters and reads a doubled one inside
        /// a single-quoted string as a literal quote; e.g. it's becomes it''s. Null passes through
        /// as null.
        /// </summary>
        private static string EscapeForPowershell(string value)
        {
            if (value == null) return null;
            return value.Replace("'", "''")
                        .Replace("\u2018", "\u2018\u2018")
                        .Replace("\u2019", "\u2019\u2019")
                        .Replace("\u201A", "\u201A\u201A")
                        .Replace("\u201B", "\u201B\u201B");
        }

        private static string GetExeFullPath(string filePath, string exeFileName)
        {
            if (string.IsNullOrEmpty(exeFileName)) throw new ArgumentNullException("exeFileName");

            var path = filePath;

            if (string.IsNullOrEmpty(path))
            {
                path = GetNormalizeAppPath();
            }

            return Path.Combine(path, exeFileName);
        }

        /// <summary>
        /// Stops through the service controller rather than sc.exe: a service not yet stopped is
        /// told to stop, the call waits up to 30 seconds, and deletion happens only once it is
        /// stopped. A missing service counts as success.
        /// </summary>
        public static bool UninstallService(string serviceName)
        {
            if (string.IsNullOrEmpty(serviceName)) throw new ArgumentNullException("serviceName");

            var service = GetService(serviceName);
            if (service == null)
            {
                if (Logger.IsInfoEnabled()) { string message = string.Format("Service '{0}' not installed", serviceName); Logger.Info(message); };
                return true;
            }

            if (service.Status != ServiceControllerStatus.Stopped) service.Stop();
            service.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30));

            if (service.Status == ServiceControllerStatus.Stopped)
            {
                return DeleteService(serviceName);
            }

            if (Logger.IsWarnEnabled()) { Logger.Warn("TimeOut waiting service stop!"); };
            return false;
        }

        /// <summary>
        /// When the process is neither user-interactive nor forced into console mode, control goes
        /// straight to HandleSilentStartup, skipping the debugger launch and all action flags.
        /// </summary>
        public static void Startup(ICanHandleServiceStartup handler, ICommandParameters parameters, string exeFileName)
        {
            if (handler == null) throw new ArgumentNullException("handler");
            if (parameters == null) throw new ArgumentNullException("parameters");
            if (string.IsNullOrEmpty(exeFileName)) throw new ArgumentNullException("exeFileName");


            if (!Environment.UserInteractive && !parameters.AsConsoleMode)
            {
                handler.HandleSilentStartup(parameters);
                return;
            }

            if (parameters.DebugMode) Debugger.Launch();

            var name = parameters.ServiceName;

            try
            {
                // Only the first set flag runs, in the order install, uninstall, start, stop; e.g.
                // --install --start installs only. Start uses StartService's default mode auto,
                // not ServiceStartMode. With no flag set the UI handler runs.
                if (parameters.InstallService) { InstallService(parameters, exeFileName); }
                else if (parameters.UninstallService) { UninstallService(name); }
                else if (parameters.StartService) { StartService(name); }
                else if (parameters.StopService) { StopService(name); }
                else { handler.HandleUIStartup(parameters); }
            }
            catch (Exception e)
            {
                // Errors are logged and not rethrown, so Startup returns normally after a failed
                // action.
                if (Logger.IsErrorEnabled()) Logger.Error("Service Start raise error: {0}", e);

            }

        }

        private static ServiceController GetService(string serviceName)
        {
            if (string.IsNullOrEmpty(serviceName)) throw new ArgumentNullException("serviceName");
            return ServiceController.GetServices().FirstOrDefault(s => s.ServiceName == serviceName);
        }

        /// <summary>
        /// Searches the system folder tree for powershell.exe on every call, so each command launch
        /// repeats the recursive scan. With no match the bare file name is logged and returned;
        /// Single throws if more than one copy is found.
        /// </summary>
        private static string GetPowershellInstallationPath()
        {
            const string pattern = "powershell.exe";
            var systemPath = Environment.GetFolderPath(Environment.SpecialFolder.System);
            var paths = GetInstallationPath(systemPath, pattern);

            if (!paths.Any())
            {
                if (Logger.IsErrorEnabled()) { string message = string.Format("'{0}' not found in system root directory '{1}'", pattern, systemPath); Logger.Error(message); };
                return pattern;
            }

            return paths.Single();
        }

        /// <summary>
        /// Depth-first collection of files matching pattern under path; a directory that denies
        /// access ends the search of that directory, keeping the matches gathered so far, while the
        /// rest of the tree is still searched.
        /// </summary>
        private static IList<string> GetInstallationPath(string path, string pattern)
        {
            var result = new List<string>();
            try
            {
                result.AddRange(Directory.GetFiles(path, pattern, SearchOption.TopDirectoryOnly));
                foreach (var dir in Directory.GetDirectories(path))
                {
                    result.AddRange(GetInstallationPath(dir, pattern));
                }
            }
            catch (UnauthorizedAccessException)
            {

            }

            return result;
        }

        /// <summary>
        /// Returns the executing assembly's directory ending in a backslash, e.g. C:\App becomes
        /// C:\App\ and C:\ stays C:\. An empty directory or any exception falls back to
        /// DefaultPath.
        /// </summary>
        public static string GetNormalizeAppPath()
        {
            const string result = @"\";
            string path;
            try
            {
                path = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
                if (string.IsNullOrEmpty(path)) path = DefaultPath;
                return path.Last() == '\\' ? path : path + result;
            }
            catch
            {
                path = DefaultPath;
            }

            return path;
        }
    }
}
