using System;
using Nancy.Hosting.Self;

namespace WPF_Dispatch.NancyWebServer
{
    /// <summary>The dispatcher's web server (WebServerModule, AdminModule) on WebServer ip@port of the settings.</summary>
    internal static class NancyWebServer
    {
        /// <summary>Runs until the dispatcher stops (WpfGlobal.ServerSignal).</summary>
        public static void Start()
        {
            try
            {
                var uri = new Uri($"http://{CSettaggi.Settaggi.WebServerIp}:{CSettaggi.Settaggi.WebServerPort}/");
                using (var host = new NancyHost(new Nancy.DefaultNancyBootstrapper(), uri))
                {
                    host.Start();
                    CGlobalLog.Weblog?.Info("Web server listening on {0}", uri);
                    WpfGlobal.ServerSignal.WaitOne();
                    host.Stop();
                }
            }
            catch (Exception ex)
            {
                CGlobalLog.Weblog?.Error("Web server error: {0}", ex.Message);
            }
        }
    }
}
