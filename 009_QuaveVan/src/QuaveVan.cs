/*
 * Constructing QuaveVan loads the configuration through Global.Initialize, so a missing or
 * unreadable settings file makes the constructor throw. StopLoadBalancer has an empty body.
 * Dispose only sets a flag; neither touches the load balancer server or its timers.
 */
using System;
using Nancy;
using System.Runtime.Remoting;
using System.Runtime.Serialization.Json;
using System.Security.Policy;
using System.Collections.Concurrent;
using QuaveVan.Endpoint;
using QuaveVan.Interface;
using QuaveVan.Webserver;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using LoadBalancer.Net;
using LoadBalancer.Net.Commands;
using LoadBalancer.Net.LoadBalancerQueryService;
using apd.Sockets;

namespace QuaveVan
{
    public class QuaveVan : IDisposable
    {
        public QuaveVan()
        {
            Global.Initialize();
        }

        public void StopLoadBalancer()
        {
        }

        #region IDisposable Support
        private bool _disposedValue; // To detect redundant calls

        protected virtual void Dispose(bool disposing)
        {
            if (_disposedValue) return;
            _disposedValue = true;
        }

        public void Dispose()
        {
            Dispose(true);
        }
        #endregion
    }
}
