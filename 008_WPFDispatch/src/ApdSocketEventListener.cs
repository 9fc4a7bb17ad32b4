/*
 * Accepts plain, non-TLS connections and raises OnConnect for each non-null socket, using the same
 * accept-loop pattern as the secure listener. The short constructor uses default listener options
 * with WebSocket support on. Both the WebSocket factory and the default factory get a deflate
 * message extension. Start runs the loop in the background while the listener reports IsStarted,
 * and Stop and Dispose act on the wrapped listener.
 */
using System;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using apd.Sockets;
using apd.Sockets.Default;
using apd.Sockets.Extensibility;
using apd.Sockets.Deflate;
using apd.WebSockets.Rfc6455;
using QuaveVan;


namespace WPF_Dispatch
{
    public class ApdSocketEventListener : IDisposable
    {
        private readonly ApdSocketListener _listener;
        public event ApdSocketEventListenerOnConnect OnConnect;

        public ApdSocketEventListener(IPEndPoint endpoint) : this(endpoint, new ApdSocketListenerOptions(), true)
        {
        }

        public ApdSocketEventListener(IPEndPoint endpoint, ApdSocketListenerOptions options, bool enableWs)
        {
            _listener = new ApdSocketListener(endpoint, options);
            if (enableWs)
            {
                var wsFactory = new ApdSocketFactoryRfc6455(_listener);
                wsFactory.MessageExtensions.RegisterExtension(new ApdSocketDeflateExtension());
                _listener.Standards.RegisterStandard(wsFactory);
            }

            var pFactory = new ApdSocketFactoryDefault(_listener);
            // Unlike the secure listener, this one also gives the default standard deflate
            // compression.
            pFactory.MessageExtensions.RegisterExtension(new ApdSocketDeflateExtension());
            _listener.Standards.RegisterStandard(pFactory);
        }

        public void Start()
        {
            _listener.Start();
            // Start returns at once, and the accept loop continues on the thread pool.
            Task.Run((Func<Task>)ListenAsync);
        }

        public void Stop()
        {
            _listener.Stop();
        }

        private async Task ListenAsync()
        {
            while (_listener.IsStarted)
            {
                // Accepts are handled one at a time, because each OnConnect call finishes before
                // the next accept starts.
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
