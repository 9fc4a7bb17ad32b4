// Starts the load-balancer master (009) the way the dispatcher (008) does with load balancing on:
// web routes on the URL given (http://127.0.0.1:9090/: master/admin...), socket for the servers on
// 0.0.0.0:9001 (fixed in 009). VBRPath defaults to the vbr folder shipped next to the program;
// Ctrl+C stops the master.
using System;
using System.IO;
using System.Threading;
using NLog;
using QuaveVan;

namespace QuaveVanMaster
{
    internal static class Program
    {
        private static void Main(string[] args)
        {
            if (string.IsNullOrEmpty(Environment.GetEnvironmentVariable("VBRPath")))
                Environment.SetEnvironmentVariable("VBRPath", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "vbr"));
            NLog.Config.SimpleConfigurator.ConfigureForConsoleLogging(LogLevel.Info);

            var configuration = new LbConfiguration
            {
                ServerIp = "0.0.0.0",
                ServerPort = 9001,
                BaseUri = args.Length > 0 ? args[0] : "http://127.0.0.1:9090/",
                Logger = LogManager.GetLogger("QuaveVan")
            };
            var stop = new ManualResetEvent(false);
            Console.CancelKeyPress += (s, e) =>
            {
                e.Cancel = true;
                stop.Set();
            };
            using (var master = new LoadBalanceServer(configuration))
            {
                master.StartLoadBalancer();
                Console.WriteLine("Master on {0} (servers on {1}:{2}); Ctrl+C stops it.", configuration.BaseUri, configuration.ServerIp, configuration.ServerPort);
                stop.WaitOne();
                master.StopLoadBalancer();
            }
        }
    }
}
