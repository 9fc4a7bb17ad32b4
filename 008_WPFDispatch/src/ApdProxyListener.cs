/*
 * Accepts connections on an IP endpoint and raises OnConnect for each non-null socket, the same
 * way ApdPipeListener does. The registration differs: the RFC 6455 standard is always registered,
 * and a connection extension built from a certificate can be added. Start starts the wrapped
 * listener and then runs the accept loop on the thread pool. The loop continues while IsStarted is
 * true.
 */
using apd.Sockets;
using apd.Sockets.Default;
using apd.Sockets.Deflate;
using apd.Sockets.Extensibility;
using apd.WebSockets.Rfc6455;
using System;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using QuaveVan;

namespace WPF_Dispatch
{
    public class ApdProxyListener
        : IDisposable
    {
        private readonly ApdSocketListener _listener;
        public event ApdSocketEventListenerOnConnect OnConnect;

        /// <summary>
        /// A null certificate means no secure connection extension is registered.
        /// </summary>
        public ApdProxyListener(IPEndPoint endpoint)
            : this(endpoint, new ApdSocketListenerOptions(), null)
        {
        }

        public ApdProxyListener(IPEndPoint endpoint, ApdSocketListenerOptions options, X509Certificate2 certificate)
        {
            _listener = new ApdSocketListener(endpoint, options);

            #region external
            var factoryRfc5455 = new ApdSocketFactoryRfc6455(_listener);
            factoryRfc5455.MessageExtensions.RegisterExtension(new ApdSocketDeflateExtension());
            _listener.Standards.RegisterStandard(factoryRfc5455);
            // Only the RFC 6455 factory gets the deflate message extension. The default factory is
            // registered without it.
            _listener.Standards.RegisterStandard(new ApdSocketFactoryDefault(_listener));
            #endregion

            // This is registered as a connection-level extension, not a per-message one, and only
            // when a certificate is supplied.
            if (certificate != null)
                _listener.ConnectionExtensions.RegisterExtension(new ApdSocketSecureConnectionExtension(certificate));
        }

        public IPEndPoint LocalEndPoint
        {
            get { return _listener.LocalEndPoint; }
        }

        public void Start()
        {
            _listener.Start();
            Task.Run(ListenAsync);
        }

        public void Stop()
        {
            _listener.Stop();
        }

        private async Task ListenAsync()
        {
            while (_listener.IsStarted)
            {
                var socket = await _listener
                    .AcceptApdSocketAsync()
                    .ConfigureAwait(false);

                if (socket == null)
                    continue;

                // Handlers run on a thread-pool thread because of Task.Run and
                // ConfigureAwait(false).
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
