/*
 * Wraps a listener from the apd.Sockets library that accepts TLS connections and raises OnConnect
 * once for each socket it accepts. The constructor registers the protocol standards: RFC 6455
 * WebSocket with deflate message compression when enabled, then the default factory. It also adds
 * a secure connection extension built from the given certificate. Start launches a background loop
 * that keeps accepting while the listener reports IsStarted, and Stop and Dispose act on the
 * wrapped listener.
 */
using System;
using System.Net;
using System.Net.Security;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using apd.Sockets;
using apd.Sockets.Default;
using apd.Sockets.Deflate;
using apd.Sockets.Extensibility;
using apd.WebSockets.Rfc6455;
using QuaveVan;

namespace WPF_Dispatch
{
    public class ApdSecureSocketEventListener : IDisposable
    {
        private readonly ApdSocketListener _listener;
        public event ApdSocketEventListenerOnConnect OnConnect;

        /// <summary>
        /// Convenience constructor with WebSocket support on, a negotiation queue of 128 and up to
        /// 16 negotiations running in parallel.
        /// </summary>
        public ApdSecureSocketEventListener(IPEndPoint endpoint, X509Certificate2 certificate) : this(endpoint, new ApdSocketListenerOptions { NegotiationQueueCapacity = 128, ParallelNegotiations = 16 }, true, certificate)
        {

        }

        public ApdSecureSocketEventListener(IPEndPoint endpoint, ApdSocketListenerOptions options, bool enableWs, X509Certificate2 certificate)
        {
            _listener = new ApdSocketListener(endpoint, options);
            // When enableWs is false, only the default standard is registered.
            if (enableWs)
            {
                var wsFactory = new ApdSocketFactoryRfc6455(_listener);
                wsFactory.MessageExtensions.RegisterExtension(
                    new ApdSocketDeflateExtension());
                _listener.Standards.RegisterStandard(wsFactory);
            }

            _listener.Standards.RegisterStandard(
                new ApdSocketFactoryDefault(_listener));

            // The certificate goes to a connection extension rather than to either standard
            // factory.
            _listener.ConnectionExtensions.RegisterExtension(
                new ApdSocketSecureConnectionExtension(certificate));
        }

        public void Start()
        {
            _listener.Start();
            // The accept loop runs on the thread pool, and Start returns without waiting for it.
            Task.Run((Func<Task>)ListenAsync);
        }

        public void Stop()
        {
            _listener.Stop();
        }

        private async Task ListenAsync()
        {
            // IsStarted is checked only before each accept, not while an accept is pending.
            while (_listener.IsStarted)
            {
                // Null results are skipped. Handlers run inside the loop, so a slow OnConnect
                // handler delays the next accept.
                var socket = await _listener.AcceptApdSocketAsync().ConfigureAwait(false);
                if (socket != null)
                {
                    OnConnect?.Invoke(socket);
                }
            }
        }

        public void Dispose()
        {
            _listener.Dispose();
        }
    }
}
