// Stand-in for apd.Sockets (see ApdSocket.cs): the extension points of the listener. A standard
// (factory) turns a connection whose handshake it recognises into an ApdSocket; message extensions
// (deflate) are offered by a standard; connection extensions (TLS) wrap the stream before any handshake.
using System;
using System.IO;
using System.Linq;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;

namespace apd.Sockets.Extensibility
{
    public abstract class ApdSocketFactory
    {
        protected ApdSocketFactory(ApdSocketListener listener)
        {
            Listener = listener;
            MessageExtensions = new ApdSocketExtensionCollection<ApdSocketMessageExtension>();
        }

        public ApdSocketListener Listener { get; private set; }

        public ApdSocketExtensionCollection<ApdSocketMessageExtension> MessageExtensions { get; private set; }

        /// <summary>True when an extension of that name (e.g. "permessage-deflate") is registered.</summary>
        protected bool HasExtension(string name)
        {
            return MessageExtensions.Any(e => string.Equals(e.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// Completes the handshake that starts with firstLine and returns the socket, or null when the
        /// handshake is not of this standard.
        /// </summary>
        protected internal abstract ApdSocket Negotiate(TcpClient client, Stream stream, string firstLine, ApdSocketListenerOptions options);
    }

    public abstract class ApdSocketMessageExtension
    {
        public abstract string Name { get; }
    }

    public abstract class ApdSocketConnectionExtension
    {
        /// <summary>The stream the handshake and the messages go through.</summary>
        public abstract Stream ExtendConnection(Stream stream);
    }

    /// <summary>TLS on the server side with the given certificate (which must hold its private key).</summary>
    public class ApdSocketSecureConnectionExtension : ApdSocketConnectionExtension
    {
        private readonly X509Certificate2 _certificate;

        public ApdSocketSecureConnectionExtension(X509Certificate2 certificate)
        {
            if (certificate == null) throw new ArgumentNullException("certificate");
            _certificate = certificate;
        }

        public override Stream ExtendConnection(Stream stream)
        {
            var ssl = new SslStream(stream, false);
            ssl.AuthenticateAsServer(_certificate, false, SslProtocols.Tls12 | SslProtocols.Tls11 | SslProtocols.Tls, false);
            return ssl;
        }
    }
}
