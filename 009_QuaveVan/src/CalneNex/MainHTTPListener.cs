/*
 * Starts the Nancy host without a load balancer server: the constructor copies Global.BaseUri to
 * NancyWebServer, and Start runs NancyWebServer.Start on the thread pool.
 */
using System;
using System.Collections.Concurrent;
using System.Net.Sockets;
using System.Runtime.Serialization.Json;
using System.Threading.Tasks;
using QuaveVan.Webserver;
using apd.Sockets;
using apd.Sockets.Websocket;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace QuaveVan.CalneNex
{
    internal class MainHttpListener
    {
        public MainHttpListener()
        {
            NancyWebServer.BaseUri = Global.BaseUri;
        }

        public async Task Start()
        {
            await Task.Run(() => NancyWebServer.Start()).ConfigureAwait(false);
        }
    }
}
