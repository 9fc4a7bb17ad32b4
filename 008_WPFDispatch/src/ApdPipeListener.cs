/*
 * Accepts connections on an IP endpoint and passes each accepted socket to the subscribers of
 * OnConnect. The constructor registers the protocol standards on the wrapped listener. Start
 * begins listening and launches a background accept loop. That loop runs only while IsStarted is
 * true, so Stop or Dispose end it. Because the loop runs on the thread pool, OnConnect handlers
 * run on a pool thread, not on the thread that called Start.
 */
using apd.Sockets;
using apd.Sockets.Default;
using apd.Sockets.Deflate;
using apd.WebSockets.Rfc6455;
using System;
using System.Net;
using System.Threading.Tasks;
using QuaveVan;

namespace WPF_Dispatch
{
    public class ApdPipeListener
        : IDisposable
    {
        private readonly ApdSocketListener _listener;
        public event ApdSocketEventListenerOnConnect OnConnect;

        /// <summary>
        /// Uses default listener options and turns on the RFC 6455 standard.
        /// </summary>
        public ApdPipeListener(IPEndPoint endpoint)
            : this(endpoint, new ApdSocketListenerOptions(), true)
        {

        }

        public ApdPipeListener(IPEndPoint endpoint, ApdSocketListenerOptions options, bool enableWs)
        {
            _listener = new ApdSocketListener(endpoint, options);
            #region external
            // When enableWs is false, only the default factory is registered. Whichever factories
            // are registered, each gets the deflate message extension.
            if (enableWs)
            {
                var factoryRfc5455 = new ApdSocketFactoryRfc6455(_listener);
                factoryRfc5455.MessageExtensions.RegisterExtension(new ApdSocketDeflateExtension());
                _listener.Standards.RegisterStandard(factoryRfc5455);
            }
            var factoryDefault = new ApdSocketFactoryDefault(_listener);
            factoryDefault.MessageExtensions.RegisterExtension(new ApdSocketDeflateExtension());
            _listener.Standards.RegisterStandard(factoryDefault);
            #endregion
        }

        public IPEndPoint LocalEndPoint
        {
            get { return _listener.LocalEndPoint; }
        }

        public void Start()
        {
            // The listener is started before the loop is queued, so the loop's first IsStarted
            // check passes.
            _listener.Start();
            Task.Run(ListenAsync);
        }

        public void Stop()
        {
            _listener.Stop();
        }

        /// <summary>
        /// IsStarted is checked only between accepts, so an accept already awaiting is not cut
        /// short by the check itself. A null result is skipped and is not raised to subscribers.
        /// </summary>
        private async Task ListenAsync()
        {
            while (_listener.IsStarted)
            {
                var socket = await _listener
                    .AcceptApdSocketAsync()
                    .ConfigureAwait(false);

                if (socket == null)
                    continue;

                if (OnConnect != null)
                    OnConnect(socket);
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            _listener.Dispose();
        }

        #endregion
    }
}
