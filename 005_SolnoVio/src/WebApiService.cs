/*
 * Runs SolnoVio.exe from the application folder with the "--asconsole" argument as a Windows
 * service and relaunches it whenever it exits on its own. One Process object is built in the
 * constructor and reused for every launch, with its Exited event wired to a handler that calls
 * StartService again. OnStop sets a shared stop flag before killing the child, so the exit that
 * the kill causes does not start a new copy.
 */
using System.ComponentModel;
using SolraDex.AlyCE.InstallationUtilities;
using System.Diagnostics;
using System;
using System.IO;
using System.ServiceProcess;

namespace SolnoVio
{
    internal class WebApiService : ServiceBase
    {
        private Process proc;
        private string startprog;
        private bool fStopRequest;
        private string startParam;
        private System.ComponentModel.IContainer components = null;

        public WebApiService()
        {
            InitializeComponent();
            // The file name is appended with no separator, so the returned folder path must
            // already end in one.
            startprog = ServiceUtility.GetNormalizeAppPath() + @"SolnoVio.exe";
            startParam = "--asconsole";

            fStopRequest = false;
            proc = new Process();
            proc.StartInfo.UseShellExecute = true;
            // Without EnableRaisingEvents the Exited event never fires, and the program would not
            // be relaunched.
            proc.EnableRaisingEvents = true;
            proc.Exited += OnProcExit;
        }

        protected override void OnShutdown()
        {
            EventLog.WriteEntry("SolnoVio System Shutting down!");
            base.OnShutdown();
        }

        protected override void OnStart(string[] args)
        {
            StartService();
        }

        protected override void OnStop()
        {            
            // Set before Kill so that OnProcExit, raised when the killed program exits, returns
            // without relaunching it.
            fStopRequest = true;            
            EventLog.WriteEntry("SolnoVio stopping service...");

            if (proc == null)
            {
                EventLog.WriteEntry("SolnoVio can't stop proces because it is null...");
                return;
            }
   
            // Kill errors, and HasExited's when the program was never started, are logged, not
            // rethrown, so the stop still completes.
            try
            {
                if (!proc.HasExited)
                {
                    proc.Kill();
                }
            }
            catch (Exception e)
            {
                EventLog.WriteEntry(String.Format("SolnoVio OnStop kill process error: {0} {1}", e.HResult, e.Message));
            }
            EventLog.WriteEntry("SolnoVio done!");
            // Unhooked before Dispose so a late Exited event cannot reach the handler.
            proc.Exited -= OnProcExit;
            proc.Dispose();
        }

        private void StartService()
        {
            if (String.IsNullOrEmpty(startprog))
            {
                EventLog.WriteEntry("SolnoVio: no Start Program Defined !!");
                return;
            }

            EventLog.WriteEntry("AlyanteWbApi started! Executing: [" + startprog + "]");

                    proc.StartInfo.FileName = startprog;
                    proc.StartInfo.Arguments = startParam;
                    // The working directory is the executable's own folder, so relative paths in
                    // the program resolve there.
                    proc.StartInfo.WorkingDirectory = Path.GetDirectoryName(startprog);

                    bool fSuccess = false;
                    try
                    {
                        fSuccess = proc.Start();
                    }
                    catch (Exception ex)
                    {
                        EventLog.WriteEntry(String.Format("AlyanteWbApi {0}: Error executing: [{1}]", startprog, ex.Message));
                        return;
                    }

                    // A false result is only logged, and there is no retry until the next exit
                    // event.
                    if (!fSuccess)
                    {
                        EventLog.WriteEntry("AlyanteWbApi: not executing: [" + startprog + "]");
                    }
        }

        /// <summary>
        /// Relaunches with no delay or retry limit, so a program that exits at once is restarted on
        /// every exit.
        /// </summary>
        void OnProcExit(object sender, EventArgs e)
        {
            if (fStopRequest)
                return;

            EventLog.WriteEntry(String.Format("Exit event AlyanteWbApi: {0} Exit time: {1} Exit code: {2}\r\n",
                                              startprog, proc.ExitTime, proc.ExitCode));
            StartService();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ServiceName = "WebApiService";
        }
    }
}
