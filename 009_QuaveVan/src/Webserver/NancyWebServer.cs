/*
 * Hosts Nancy on every address in BaseUri using LoadBalancerBootstrapper and keeps it running
 * until CancellationToken is cancelled. Both static fields must be assigned before Start. The
 * method yields first so the caller continues, then blocks its thread for the host's whole
 * lifetime. Errors from creating or starting the host are logged, not thrown.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using Nancy.Hosting.Self;

namespace QuaveVan.Webserver
{
    internal static class NancyWebServer
    {
        public static Uri[] BaseUri;
        public static CancellationToken CancellationToken;
        public static async Task Start()
        {
            await Task.Yield(); //let the host carry on with its job, no blocking here
            try
            {
                foreach (Uri uri in BaseUri)
                {
                    HostLog.Info(string.Format("{0} LoadBalancer Http server now listening {1}", DateTime.Now, uri));
                }
                using (var nancyHost = new NancyHost(new LoadBalancerBootstrapper(), BaseUri))
                {
                    try
                    {
                        nancyHost.Start();

                        //hold this thread in limbo, until the cancellation token is cancelled
                        CancellationToken.WaitHandle.WaitOne();

                        // Runs only after cancellation; leaving the using block then disposes the
                        // host.
                        nancyHost.Stop();
                    }
                    catch (Exception ex)
                    {
                        HostLog.Error(string.Format("{0} LoadBalancer Http server start error {1}", DateTime.Now, ex.Message));
                    }
                }
            }
            catch (Exception ex)
            {
                HostLog.Error(string.Format("{0} LoadBalancer create Nancy server {1}", DateTime.Now,ex.Message));
            }
        }
    }
}
