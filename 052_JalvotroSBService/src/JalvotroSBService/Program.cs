/*
 * Runs SBService under the Windows service manager or, with "/console", directly in the console,
 * where reflection calls the protected OnStart and OnStop around a wait for Ctrl+C.
 */
using System;
using System.Linq;
using System.Reflection;
using System.ServiceProcess;
using System.Threading;

namespace JalvotroSBService
{
    internal static class Program
    {
        private static void Main()
        {
            ServiceBase[] ServicesToRun = { new SBService() };
            // Console mode ("/console"), where no service manager starts the service: it runs until Ctrl+C.
            if (Environment.GetCommandLineArgs().Contains("/console"))
            {
                var service = ServicesToRun[0];
                var stopped = new ManualResetEvent(false);
                // Setting e.Cancel stops Ctrl+C from ending the process, so OnStop still runs
                // before Main returns.
                Console.CancelKeyPress += (sender, e) => { e.Cancel = true; stopped.Set(); };
                // OnStart and OnStop are protected, so reflection is the way to call them; an
                // empty argument array stands in for start parameters.
                typeof(ServiceBase).GetMethod("OnStart", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(service, new object[] { new string[0] });
                stopped.WaitOne();
                typeof(ServiceBase).GetMethod("OnStop", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(service, null);
                return;
            }
            // Run blocks until the service manager stops the services.
            ServiceBase.Run(ServicesToRun);
        }
    }
}
