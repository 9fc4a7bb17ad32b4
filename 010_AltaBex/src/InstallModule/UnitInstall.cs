/*
 * Builds and runs a chain of installation phases. InitFase fills FaseList with seven Fase objects,
 * each carrying a DoFase delegate, and then links each phase to the next through ContinueWith;
 * Start launches only the first. Each delegate reports progress through its Fase using
 * StatusMessage objects, which reach OnProgress and are forwarded to the OnFaseProgress callback.
 * Most phases catch their failures, store the exception in e.Result and set RetVal to false
 * instead of rethrowing. InitFase must run before Start, because the constructor leaves the list
 * empty.
 */
using static AltaBex.CSettaggi;
using Microsoft.Win32;

using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Management;
using System.Net.Http;
using System.Threading;
using System.Windows;
using AltaBex.Utilities;
using WPFSpark;

namespace AltaBex.InstallModule
{
    public class UnitInstall
    {
        /// <summary>
        /// Receives each progress report with the reporting Fase and its StatusMessage. OnProgress
        /// reads this property at call time, so a handler assigned after InitFase is still used.
        /// </summary>
        public Action<Fase, StatusMessage> OnFaseProgress { get; set; }
        /// <summary>
        /// InitFase copies the current delegate into each Fase, so this must be assigned before
        /// InitFase runs. A later assignment does not reach phases that are already built.
        /// </summary>
        public Action<Fase, Exception> OnFaseEnd { get; set; }
        public UnitInstall()
        {
            // Both callbacks start as empty delegates, so Invoke never meets null even if the
            // caller sets neither one.
            OnFaseEnd = (fase, exception) => { };
            OnFaseProgress = (fase, message) => { };
            // The 5 is only a capacity. The list stays empty until InitFase replaces it, so Start
            // does nothing before then.
            FaseList = new List<Fase>(5);

        }

        public List<Fase> FaseList { get; set; }

        /// <summary>
        /// Resets every phase and returns the same list instance. The phases are not rebuilt.
        /// </summary>
        public List<Fase> Reset()
        {
            foreach (var f in this.FaseList)
            {
                f.Reset();
            }
            return FaseList;
        }

        public void Start()
        {
            // An empty list means InitFase has not run, and returning here avoids an index error
            // on FaseList[0].
            if (FaseList.Count <= 0) return;

            // Later phases are not started here; InitFase links each phase to the next through
            // ContinueWith.
            FaseList[0].StartFase();
        }

        /// <summary>
        /// Runs the same per-phase Reset loop as Reset, but returns nothing.
        /// </summary>
        public void StopAsync()
        {
            foreach (var f in this.FaseList)
            {
                f.Reset();
            }
        }

        /// <summary>
        /// inizializzo lista fasi ed eventi associati ai background worker
        /// </summary>
        public void InitFase()
        {
            // Replaces any earlier list, so phases from a previous call are dropped. Each FaseId
            // below is the list count before its Add runs, which gives ids 0 to 6 in order of
            // addition.
            FaseList = new List<Fase>(7);
            FaseList.Add(new Fase()
            {
                FaseId = FaseList.Count,
                Descrizione = "Installazione servizio AP DISPATCHER",
                CallBackProgress = OnProgress,
                OnFaseEnd = OnFaseEnd,
                DoFase = (a, e) =>
                {
                    // If e.Argument is not a Fase, fase is null, so every progress report and
                    // RetVal assignment in this phase is skipped while the work itself still runs.
                    var fase = e.Argument as Fase;
                    // The same StatusMessage instance has its Message changed and is reported
                    // again for each step.
                    var message = new StatusMessage("VERIFICA >>>", true);
                    if (fase != null) fase.ReportProgress(0, message);
                    // The sleeps only pace the messages so that each one stays on screen for a
                    // moment; they do no installation work.
                    Thread.Sleep(200);
                    try
                    {
                        message.Message = "Installa servizio >>>";
                        if (fase != null) fase.ReportProgress(0, message);
                        Thread.Sleep(800);

                        // An exception here skips the OK message and goes to the catch below.
                        Utilities.Services.InstallDispatcherService("APDispatcher");

                        message.Message = "Installazione: OK";
                        if (fase != null) fase.ReportProgress(0, message);
                        Thread.Sleep(200);
                    }
                    catch (Exception ex)
                    {
                        // The exception is handed back as the phase result rather than rethrown,
                        // and RetVal false marks the failure on the Fase.
                        e.Result = ex;
                        if (fase != null) fase.RetVal = false;
                    }
                }
            });

            FaseList.Add(new Fase()
            {
                FaseId = FaseList.Count,
                Descrizione = "Configurazione Remote Applications",
                CallBackProgress = OnProgress,
                OnFaseEnd = OnFaseEnd,
                DoFase = (a, e) =>
                {
                    var fase = e.Argument as Fase;
                    var message = new StatusMessage("VERIFICA >>>", true);
                    if (fase != null) fase.ReportProgress(0, message);
                    Thread.Sleep(200);
                    // With legacy mode off, no remote application setup happens and the phase goes
                    // straight to reporting success.
                    if (Settaggi.EnableLegacy)
                    {
                        bool isTerminalServiceActive;
                        bool isWin2012;
                        // Queries WMI for the operating system row. First throws if no row is
                        // returned, and this call sits outside the try block below.
                        using (var os = new ManagementObjectSearcher("select * from Win32_OperatingSystem").Get().Cast<ManagementObject>().First())
                        {
                            // Tests bit 16 of OSProductSuite. For example, a suite value of 272
                            // gives 272 & 16 = 16, which is greater than 0, so the flag is true; a
                            // value of 256 gives 0 and the flag is false.
                            isTerminalServiceActive = (Int32.Parse((os["OSProductSuite"].ToString())) & 16) > 0;
                            // Any caption containing "2012" sends InstallRemoteApp down its
                            // PowerShell path; every other caption uses the registry path.
                            isWin2012 = (os["Caption"].ToString()).Contains("2012");
                        }

                        // When the flag is false, the phase ends without reporting any further
                        // message.
                        if (isTerminalServiceActive)
                        {
                            try
                            {
                                message.Message = "Configurazione TermialService >>>";
                                if (fase != null) fase.ReportProgress(0, message);
                                Thread.Sleep(800);

                                InstallRemoteApp(isWin2012);

                                message.Message = "Configurazione: OK";
                                if (fase != null) fase.ReportProgress(0, message);
                                Thread.Sleep(200);
                            }
                            catch (Exception ex)
                            {
                                e.Result = ex;
                                if (fase != null) fase.RetVal = false;
                            }
                        }
                    }
                    else
                    {
                        message.Message = "Configurazione: OK";
                        if (fase != null) fase.ReportProgress(0, message);
                        Thread.Sleep(200);
                    }
                }

            });

            FaseList.Add(new Fase()
            {
                FaseId = FaseList.Count,
                Descrizione = "Configurazione Firewall",
                CallBackProgress = OnProgress,
                OnFaseEnd = OnFaseEnd,
                DoFase = (a, e) =>
                {
                    var fase = e.Argument as Fase;
                    var message = new StatusMessage("VERIFICA >>>", true);
                    if (fase != null) fase.ReportProgress(0, message);
                    Thread.Sleep(200);
                    try
                    {
                        message.Message = "Configurazione >>>";
                        if (fase != null) fase.ReportProgress(0, message);
                        Thread.Sleep(800);
                        EnableFirewall();
                        message.Message = "Configurazione: OK";
                        if (fase != null) fase.ReportProgress(0, message);
                        Thread.Sleep(200);
                    }
                    catch (Exception ex)
                    {
                        e.Result = ex;
                        if (fase != null) fase.RetVal = false;
                    }
                }
            });

            FaseList.Add(new Fase()
            {
                FaseId = FaseList.Count,
                Descrizione = "Aggiornamento Dispatcher Master",
                CallBackProgress = OnProgress,
                OnFaseEnd = OnFaseEnd,
                DoFase = (a, e) =>
                {
                    var fase = e.Argument as Fase;
                    var message = new StatusMessage("VERIFICA >>>", true);
                    if (fase != null) fase.ReportProgress(0, message);
                    Thread.Sleep(200);
                    try
                    {
                        message.Message = "Configurazione >>>";
                        if (fase != null) fase.ReportProgress(0, message);
                        Thread.Sleep(200);
                        String content;
                        String saveKey = "";
                        // When the file exists, only its first array element is edited and any
                        // other elements are kept. The old ipServer is saved so that
                        // UpdateMasterList updates the existing entry instead of adding a new one.
                        if (File.Exists(Common.GetNormalizeVBRPath() + "Dispatcher\\rdpservers.ini"))
                        {
                            using (var stream = new StreamReader(Common.GetNormalizeVBRPath() + "Dispatcher\\rdpservers.ini"))
                            {
                                content = stream.ReadToEnd();
                                var jArray = JArray.Parse(content);
                                // Indexing an empty array throws, and the catch records that as
                                // the phase failure.
                                var jToken = jArray[0];
                                saveKey = jToken["ipServer"].ToString();

                                jToken["description"] = Environment.MachineName;
                                jToken["ipServer"] = $"{Settaggi.ServerIp}:{Settaggi.LocalPort}";
                                jToken["baseUri"] = $"http://{Settaggi.WebServerIp}:{Settaggi.WebServerPort}/";
                                content = JsonConvert.SerializeObject(jArray, Formatting.None);
                                // Makes sure the written text is a JSON array by wrapping output
                                // that begins with '{' in brackets.
                                if (content[0] == '{') content = "[" + content + "]";
                            }
                        }
                        else
                        {
                            content = $"[{{\"description\":\"{Environment.MachineName}\",\"ipServer\":\"{Settaggi.ServerIp}:{Settaggi.LocalPort}\",\"maxSession\":0,\"baseUri\":\"http://{Settaggi.WebServerIp}:{Settaggi.WebServerPort}/\"}}]";
                        }

                        // The master is notified only when load balancing is off, and before the
                        // file is written, so a failed request leaves rdpservers.ini unchanged.
                        if (!Settaggi.EnableLoadBalacing)
                        {
                            UpdateMasterList(saveKey);
                        }
                        // StreamWriter overwrites any existing file. The reader above was already
                        // closed by its using block, so the same path can be reopened here.
                        using (var stream = new StreamWriter(Common.GetNormalizeVBRPath() + "Dispatcher\\" + "rdpservers.ini") { })
                        {
                            stream.Write(content);
                        }
                        message.Message = "Aggiornamento Master: OK";
                        if (fase != null) fase.ReportProgress(0, message);
                        Thread.Sleep(200);
                    }
                    catch (Exception ex)
                    {
                        e.Result = ex;
                        if (fase != null) fase.RetVal = false;
                    }
                }
            });

            FaseList.Add(new Fase()
            {
                FaseId = FaseList.Count,
                Descrizione = "Salvataggio file di configurazione",
                CallBackProgress = OnProgress,
                OnFaseEnd = OnFaseEnd,
                DoFase = (a, e) =>
                {
                    var fase = e.Argument as Fase;
                    try
                    {
                        // The success message is reported only after Save returns. An exception
                        // from Save skips the message and marks the phase failed.
                        CSettaggi.Save(false);
                        var message = new StatusMessage("Salvataggio configurazione termianta", true);
                        if (fase != null) fase.ReportProgress(0, message);

                        Thread.Sleep(200);
                    }
                    catch (Exception ex)
                    {
                        e.Result = ex;
                        if (fase != null) fase.RetVal = false;
                    }
                }
            });

            FaseList.Add(new Fase()
            {
                FaseId = FaseList.Count,
                Descrizione = "Avvio servizi",
                CallBackProgress = OnProgress,
                OnFaseEnd = OnFaseEnd,
                DoFase = (a, e) =>
                {
                    var fase = e.Argument as Fase;
                    var message = new StatusMessage("Avvio dei servizi", true);
                    if (fase != null) fase.ReportProgress(0, message);
                    Thread.Sleep(200);
                    try
                    {
                        // The service is restarted only when the settings ask to run as a service;
                        // otherwise this phase only reports its messages.
                        if (Settaggi.StartAsService) Services.RestartService("APDispatcher");

                        // A new message object is created here, whereas the earlier phases update
                        // a single shared instance.
                        message = new StatusMessage("Avvio dei servizi terminato", true);
                        if (fase != null) fase.ReportProgress(0, message);
                        Thread.Sleep(200);
                    }
                    catch (Exception ex)
                    {
                        e.Result = ex;
                        if (fase != null) fase.RetVal = false;
                    }
                }
            });
            FaseList.Add(new Fase()
            {
                FaseId = FaseList.Count,
                Descrizione = "Fine Fase",
                CallBackProgress = OnProgress,
                OnFaseEnd = OnFaseEnd,
                DoFase = (a, e) =>
                {
                    // This last phase has no try block and only reports the closing message.
                    var fase = e.Argument as Fase;
                    var message = new StatusMessage("Installazione terminata con successo", true);
                    if (fase != null) fase.ReportProgress(0, message);
                }
            });

            //CollegarePassi
            for (var i = 1; i < FaseList.Count; i++) FaseList[i - 1].ContinueWith = FaseList[i];
        }

        /// <summary>
        /// Adapts the progress event to OnFaseProgress. If sender or UserState has another type,
        /// the as casts pass null instead of throwing.
        /// </summary>
        private void OnProgress(object sender, ProgressChangedEventArgs e)
        {
            OnFaseProgress.Invoke(sender as Fase, e.UserState as StatusMessage);
        }

        private void UpdateMasterList(string slavekey)
        {
            var httpClient = new HttpClient();
            // slaveip is built from ServerPort, while the ipServer written to rdpservers.ini uses
            // LocalPort.
            var values = new List<KeyValuePair<string, string>>
                                        {
                                            new KeyValuePair<string, string>("slavekey",slavekey),
                                            new KeyValuePair<string, string>("slavedesc", $"{Environment.MachineName}"),
                                            new KeyValuePair<string, string>("slaveip", $"{Settaggi.ServerIp}:{Settaggi.ServerPort}"),
                                            new KeyValuePair<string, string>("maxsession", $"0"),
                                            new KeyValuePair<string, string>("baseuri", $"http://{Settaggi.WebServerIp}:{Settaggi.WebServerPort}/")
                                        };
            var requestContent = new FormUrlEncodedContent(values);
            // An empty slavekey, meaning no earlier file entry, POSTs to addslave; otherwise it
            // PUTs to updslave. Reading .Result blocks the worker until the request ends, and
            // network errors surface as exceptions that the calling phase catches.
            var response = string.IsNullOrEmpty(slavekey) ? httpClient.PostAsync(Settaggi.UriHttpMasterTp + "master/admin/addslave", requestContent).Result : httpClient.PutAsync(Settaggi.UriHttpMasterTp + "master/admin/updslave", requestContent).Result;
            // Any non-success HTTP status becomes an exception, so the phase is marked failed and
            // the file write is skipped.
            if (!response.IsSuccessStatusCode)
            {
                throw new Exception("Aggiornamento MASTER non riuscito !");
            }
        }

        //attenzione: se il programma chiede per i permessi della porta, acconsentire
        private void EnableFirewall()
        {
            // The firewall manager and open-port objects are created from their COM ProgIDs and
            // then used through the NetFwTypeLib interfaces.
            var netFwMgrType = Type.GetTypeFromProgID("HNetCfg.FwMgr");
            var netFwMgr = (NetFwTypeLib.INetFwMgr)Activator.CreateInstance(netFwMgrType);

            var netFwOpenPortType = Type.GetTypeFromProgID("HNetCfg.FWOpenPort");
            var netFwOpenPort = (NetFwTypeLib.INetFwOpenPort)Activator.CreateInstance(netFwOpenPortType);

            // Ports are added only to the profile that is currently in effect.
            var currentProfile = netFwMgr.LocalPolicy.CurrentProfile;

            // Open a port
            netFwOpenPort.Scope = NetFwTypeLib.NET_FW_SCOPE_.NET_FW_SCOPE_ALL;
            netFwOpenPort.Enabled = true;
            netFwOpenPort.Protocol = NetFwTypeLib.NET_FW_IP_PROTOCOL_.NET_FW_IP_PROTOCOL_TCP;
            netFwOpenPort.Name = "APD HTTP SERVER";
            // WebServerPort is held as a string and parsed here; a non-numeric value throws and
            // fails the phase.
            netFwOpenPort.Port = Int32.Parse(Settaggi.WebServerPort);

            currentProfile.GloballyOpenPorts.Add(netFwOpenPort);
            // When ServerIp is loopback, the method stops after the web server rule; otherwise it
            // adds a second rule for ServerPort.
            if (Settaggi.ServerIp.Equals("127.0.0.1") || Settaggi.ServerIp.Equals("localhost", StringComparison.OrdinalIgnoreCase)) return;
            // A new COM object is created because the first one has already been added to the
            // profile.
            netFwOpenPort = (NetFwTypeLib.INetFwOpenPort)Activator.CreateInstance(netFwOpenPortType);
            // Open a port
            netFwOpenPort.Scope = NetFwTypeLib.NET_FW_SCOPE_.NET_FW_SCOPE_ALL;
            netFwOpenPort.Enabled = true;
            netFwOpenPort.Protocol = NetFwTypeLib.NET_FW_IP_PROTOCOL_.NET_FW_IP_PROTOCOL_TCP;
            netFwOpenPort.Name = "APD LOAD BALANCER";
            netFwOpenPort.Port = Settaggi.ServerPort;

            currentProfile.GloballyOpenPorts.Add(netFwOpenPort);
        }

        private void InstallRemoteApp(bool isWin2012)
        {
            var reg = new ModifyRegistry();
            // The caption check made by the caller decides the path: PowerShell publishes the apps
            // into a session collection, while the other path writes the allow-list entries
            // directly into the registry.
            if (isWin2012)
            {
                var powerShellCommand = $"Import-Module RemoteDesktop\n";
                powerShellCommand += $"New-RdRemoteApp -CollectionName 'QuickSessionCollection' -DisplayName 'RdpController' -FilePath '{Common.GetNormalizeVBRPath()}RdpController\\RdpController.exe' -IconPath '{Common.GetNormalizeVBRPath()}RdpController\\rdpapp.ico' -CommandLineSetting 'Allow' -ShowInWebAccess 0\n";
                powerShellCommand += $"New-RdRemoteApp -CollectionName 'QuickSessionCollection' -DisplayName 'tscon' -FilePath '{Environment.SystemDirectory}\\tscon.exe'  -IconPath '{Common.GetNormalizeVBRPath()}RdpController\\rdpapp.ico' -CommandLineSetting 'Allow' -ShowInWebAccess 0\n";
                powerShellCommand += $"New-RdRemoteApp -CollectionName 'QuickSessionCollection' -DisplayName 'PellaLor' -FilePath '{Common.GetNormalizeVBRPath()}Dispatcher\\Configurator.exe'  -IconPath '{Common.GetNormalizeVBRPath()}Dispatcher\\rdpapp.ico' -CommandLineSetting 'Allow' -ShowInWebAccess 0\n";
                // The commands are passed as the raw argument string to powershell.exe.
                // WaitForExit holds the phase until PowerShell ends, and shell is null only if
                // Start returns no process.
                var shell = System.Diagnostics.Process.Start("powershell.exe", powerShellCommand);
                shell?.WaitForExit();
            }
            else
            {
                // Opening the 64-bit view makes the entries land in the native key even when this
                // runs as a 32-bit process.
                reg.BaseRegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64);

                reg.SubKey = "SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion\\Terminal Server\\TSAppAllowList\\Applications\\RdpController";
                // Read returns null when the subkey does not exist. Registry value names are not
                // case sensitive, so NAME matches Name. An empty result means the app is not
                // registered yet, so all of its values are written.
                var keyvalue = reg.Read("NAME");
                if (string.IsNullOrEmpty(keyvalue))
                {
                    // Each Write creates the subkey if needed and returns false on error instead
                    // of throwing. Because ShowError defaults to false, a failed write here is
                    // silent and does not fail the phase.
                    reg.Write("CommandLineSetting", 1, RegistryValueKind.DWord);
                    reg.Write("IconIndex", 0, RegistryValueKind.DWord);
                    reg.Write("IconPath", Common.GetNormalizeVBRPath() + "RdpController\\rdpapp.ico", RegistryValueKind.String);
                    reg.Write("Name", "RdpController", RegistryValueKind.String);
                    reg.Write("Path", Common.GetNormalizeVBRPath() + "RdpController\\RdpController.exe", RegistryValueKind.String);
                    reg.Write("RequiredCommandLine", "", RegistryValueKind.String);
                    reg.Write("SecurityDescriptor", "", RegistryValueKind.String);
                    reg.Write("ShowInTSWA", 0, RegistryValueKind.DWord);
                    reg.Write("VPath", Common.GetNormalizeVBRPath() + "RdpController\\RdpController.exe", RegistryValueKind.String);
                }
                // The same reg object is reused; changing SubKey points every later Read and Write
                // at the next application's key.
                reg.SubKey = "SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion\\Terminal Server\\TSAppAllowList\\Applications\\tscon";
                keyvalue = reg.Read("NAME");
                if (string.IsNullOrEmpty(keyvalue))
                {
                    reg.Write("CommandLineSetting", 1, RegistryValueKind.DWord);
                    reg.Write("IconIndex", 0, RegistryValueKind.DWord);
                    reg.Write("IconPath", Common.GetNormalizeVBRPath() + "RdpController\\rdpapp.ico", RegistryValueKind.String);
                    reg.Write("Name", "tscon", RegistryValueKind.String);
                    // Path is taken from the system directory reported by Environment.
                    reg.Write("Path", Environment.SystemDirectory + "\\tscon.exe", RegistryValueKind.String);
                    reg.Write("RequiredCommandLine", "", RegistryValueKind.String);
                    reg.Write("SecurityDescriptor", "", RegistryValueKind.String);
                    reg.Write("ShowInTSWA", 0, RegistryValueKind.DWord);
                    reg.Write("VPath", "", RegistryValueKind.String);
                }

                // The third entry follows the same pattern, with Path and the icon pointing at the
                // Dispatcher folder.
                reg.SubKey = "SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion\\Terminal Server\\TSAppAllowList\\Applications\\PellaLor";
                keyvalue = reg.Read("NAME");
                if (string.IsNullOrEmpty(keyvalue))
                {
                    reg.Write("CommandLineSetting", 1, RegistryValueKind.DWord);
                    reg.Write("IconIndex", 0, RegistryValueKind.DWord);
                    reg.Write("IconPath", Common.GetNormalizeVBRPath() + "Dispatcher\\rdpapp.ico", RegistryValueKind.String);
                    reg.Write("Name", "PellaLor", RegistryValueKind.String);
                    reg.Write("Path", Common.GetNormalizeVBRPath() + "Dispatcher\\Configurator.exe", RegistryValueKind.String);
                    reg.Write("RequiredCommandLine", "", RegistryValueKind.String);
                    reg.Write("SecurityDescriptor", "", RegistryValueKind.String);
                    reg.Write("ShowInTSWA", 0, RegistryValueKind.DWord);
                    reg.Write("VPath", "", RegistryValueKind.String);
                }
            }
        }
    }
}
