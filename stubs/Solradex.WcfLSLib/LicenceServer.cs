// Stand-in for the licence server of Solradex.WcfLSLib (a host that cannot be had here): the TSLicenceService
// contract served over BasicHttp at http://127.0.0.1:{port}/Solradex.WcfLSLib/TSLicenceService, answering Ping and
// refusing every validation, plus a WS-Discovery (2009/01) responder on a UDP address of this machine that answers
// the probes naming the service's contract with the service's address.
using System;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using System.Text;
using System.Threading;
using System.Xml.Linq;

namespace Solradex.WcfLSLib
{
    [ServiceContract(Namespace = "http://tempuri.org/")]
    public interface ITSLicenceService
    {
        [OperationContract]
        bool Ping();

        [OperationContract]
        ValidationResult ValidateLicence(SenderInfo senderInfo, string xmlIn);

        [OperationContract]
        OffLineValidationResult ValidateOfflineLicence(string portalXmlOut);
    }

    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple)]
    public class TSLicenceService : ITSLicenceService
    {
        public bool Ping()
        {
            return true;
        }

        public ValidationResult ValidateLicence(SenderInfo senderInfo, string xmlIn)
        {
            return Refusal.OnLine(senderInfo, xmlIn);
        }

        public OffLineValidationResult ValidateOfflineLicence(string portalXmlOut)
        {
            return Refusal.OffLine(portalXmlOut);
        }
    }

    /// <summary>Serves TSLicenceService on 127.0.0.1 and answers discovery probes until disposed.</summary>
    public sealed class LicenceServerHost : IDisposable
    {
        private const string Discovery = "http://docs.oasis-open.org/ws-dd/ns/discovery/2009/01";
        private const string Addressing = "http://www.w3.org/2005/08/addressing";
        private const string ContractName = "ITSLicenceService";
        private const string ContractNamespace = "http://tempuri.org/";

        private readonly ServiceHost _host;
        private readonly UdpClient _udp;
        private readonly Thread _responder;
        private int _probes;

        /// <param name="httpPort">port of the service on 127.0.0.1</param>
        /// <param name="discoveryPort">UDP port on 127.0.0.1 where probes are answered</param>
        public LicenceServerHost(int httpPort, int discoveryPort)
        {
            ServiceAddress = new Uri(string.Format("http://127.0.0.1:{0}/Solradex.WcfLSLib/TSLicenceService", httpPort));
            _host = new ServiceHost(new TSLicenceService(), ServiceAddress);
            _host.AddServiceEndpoint(typeof(ITSLicenceService), new BasicHttpBinding(), "");
            _host.Open();

            _udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, discoveryPort));
            _responder = new Thread(Respond) { IsBackground = true, Name = "Licence discovery responder" };
            _responder.Start();
        }

        public Uri ServiceAddress { get; private set; }

        /// <summary>Number of probes naming the licence service contract received so far.</summary>
        public int ProbesReceived { get { return _probes; } }

        private void Respond()
        {
            while (true)
            {
                IPEndPoint from = null;
                byte[] data;
                try
                {
                    data = _udp.Receive(ref from);
                }
                catch (ObjectDisposedException) { return; }
                catch (SocketException) { return; }

                try
                {
                    var probe = XDocument.Parse(Encoding.UTF8.GetString(data).TrimStart('\uFEFF'));
                    var body = probe.Descendants(XName.Get("Probe", Discovery)).FirstOrDefault();
                    var types = body == null ? null : body.Element(XName.Get("Types", Discovery));
                    bool named = types != null && NamesService(types);
                    if (body == null || !named && !string.IsNullOrWhiteSpace(types?.Value))
                        continue;
                    if (named)
                        Interlocked.Increment(ref _probes);
                    string messageId = probe.Descendants(XName.Get("MessageID", Addressing)).First().Value;
                    byte[] reply = Encoding.UTF8.GetBytes(ProbeMatches(messageId));
                    _udp.Send(reply, reply.Length, from);
                }
                catch (Exception)
                {
                    // not a probe this responder understands
                }
            }
        }

        /// <summary>True when the probe's types name the licence service contract (a probe naming no type is answered too).</summary>
        private static bool NamesService(XElement types)
        {
            foreach (var qname in types.Value.Split(new[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string ns, name;
                if (qname.StartsWith("{"))
                {
                    int end = qname.IndexOf('}');
                    ns = qname.Substring(1, end - 1);
                    name = qname.Substring(end + 1);
                }
                else
                {
                    int colon = qname.IndexOf(':');
                    ns = colon < 0 ? types.GetDefaultNamespace().NamespaceName : (types.GetNamespaceOfPrefix(qname.Substring(0, colon)) ?? XNamespace.None).NamespaceName;
                    name = colon < 0 ? qname : qname.Substring(colon + 1);
                }
                if (name == ContractName && ns == ContractNamespace)
                    return true;
            }
            return false;
        }

        private string ProbeMatches(string relatesTo)
        {
            XNamespace s = "http://www.w3.org/2003/05/soap-envelope", a = Addressing, d = Discovery, t = ContractNamespace;
            var envelope = new XElement(s + "Envelope",
                new XAttribute(XNamespace.Xmlns + "s", s), new XAttribute(XNamespace.Xmlns + "a", a),
                new XAttribute(XNamespace.Xmlns + "d", d), new XAttribute(XNamespace.Xmlns + "t", t),
                new XElement(s + "Header",
                    new XElement(a + "Action", new XAttribute(s + "mustUnderstand", "1"), Discovery + "/ProbeMatches"),
                    new XElement(a + "MessageID", "urn:uuid:" + Guid.NewGuid()),
                    new XElement(a + "RelatesTo", relatesTo),
                    new XElement(d + "AppSequence", new XAttribute("InstanceId", 1), new XAttribute("MessageNumber", _probes))),
                new XElement(s + "Body",
                    new XElement(d + "ProbeMatches",
                        new XElement(d + "ProbeMatch",
                            new XElement(a + "EndpointReference", new XElement(a + "Address", ServiceAddress.ToString())),
                            new XElement(d + "Types", "t:" + ContractName),
                            new XElement(d + "XAddrs", ServiceAddress.ToString()),
                            new XElement(d + "MetadataVersion", 1)))));
            return envelope.ToString(SaveOptions.DisableFormatting);
        }

        public void Dispose()
        {
            _udp.Close();
            try { _host.Close(); } catch (Exception) { _host.Abort(); }
        }
    }
}
