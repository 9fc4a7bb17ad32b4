// The hub client that DORBERIA.HUBClient calls (missing from the first commit, written from its callers).
// It reads the hub's address from the configuration file and calls the hub's Thrift services (auth,
// anagrafe, upload, xlsupload, informative) with the binary protocol over TCP, one connection per call.
//
// Configuration file (DORBERIA_config.xml):
//   <hub host="127.0.0.1" timeout="30000">
//     <service name="auth" port="9190" />  ... one element per service ...
//   </hub>
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Xml.Linq;
using com.solradex.anagrafe.sec.thrift;
using com.solradex.anagrafe.thrift;
using com.solradex.auth.thrift;
using com.solradex.informative;
using com.solradex.upload.thrift;
using com.solradex.xlsupload.thrift;
using Thrift.Protocol;
using Thrift.Transport;

namespace HubClient
{
    public class BankLinkClient
    {
        private readonly string _host;
        private readonly int _timeout;
        private readonly Dictionary<string, int> _ports = new Dictionary<string, int>();

        /// <summary>
        /// Reads the hub's host, the socket timeout in milliseconds and the port of each service.
        /// </summary>
        public BankLinkClient(string configPath)
        {
            XElement hub = XDocument.Load(configPath).Root;
            _host = (string)hub.Attribute("host");
            _timeout = (int?)hub.Attribute("timeout") ?? 0;
            foreach (XElement service in hub.Elements("service"))
            {
                _ports[(string)service.Attribute("name")] = (int)service.Attribute("port");
            }
        }

        public SecurityToken authRequest(string codiceFiscaleOPiva, string nonce)
        {
            return Call("auth", p => new Auth.Client(p), c => c.authRequest(codiceFiscaleOPiva, nonce));
        }

        public Professionista leggiProfessionista(SecurityToken token, string codiceFiscaleOPiva)
        {
            return Call("anagrafe", p => new AnagrafeSec.Client(p), c => c.leggi(token, codiceFiscaleOPiva));
        }

        public com.solradex.anagrafe.thrift.Azienda leggiAzienda(SecurityToken token, CFSia param)
        {
            return Call("anagrafe", p => new AnagrafeSec.Client(p), c => c.leggiAzienda(token, param));
        }

        public com.solradex.anagrafe.thrift.Azienda creaAzienda(SecurityToken token, CFAzienda param)
        {
            return Call("anagrafe", p => new AnagrafeSec.Client(p), c => c.creaAzienda(token, param));
        }

        public com.solradex.anagrafe.thrift.Azienda eliminaAzienda(SecurityToken token, CFSia param)
        {
            return Call("anagrafe", p => new AnagrafeSec.Client(p), c => c.eliminaAzienda(token, param));
        }

        /// <summary>Activates the licence of a company on the hub; the hub decides.</summary>
        public com.solradex.anagrafe.thrift.Azienda attivaLicenza(SecurityToken token, CFSia param)
        {
            return Call("anagrafe", p => new AnagrafeSec.Client(p), c => c.attivaLicenza(token, param));
        }

        /// <summary>Deactivates the licence of a company on the hub; the hub decides.</summary>
        public com.solradex.anagrafe.thrift.Azienda disattivaLicenza(SecurityToken token, CFSia param)
        {
            return Call("anagrafe", p => new AnagrafeSec.Client(p), c => c.disattivaLicenza(token, param));
        }

        /// <summary>Sends the whole CBI file with its name.</summary>
        public List<com.solradex.upload.thrift.Esito> uploadCbi(SecurityToken token, FileInfo file)
        {
            byte[] content = File.ReadAllBytes(file.FullName);
            return Call("upload", p => new Upload.Client(p), c => c.uploadCbi(token, file.Name, content));
        }

        public AckResponse comunicaElaborazione(SecurityToken token, AckRequest request)
        {
            return Call("upload", p => new Upload.Client(p), c => c.comunicaElaborazione(token, request));
        }

        /// <summary>Sends the whole XLS file with its name, for the company (SIA) and account (IBAN) given.</summary>
        public com.solradex.xlsupload.thrift.Esito uploadXls(SecurityToken token, FileInfo file, string sia, string iban)
        {
            byte[] content = File.ReadAllBytes(file.FullName);
            return Call("xlsupload", p => new XlsUpload.Client(p), c => c.uploadXls(token, file.Name, content, sia, iban));
        }

        public DownloadResponse download(SecurityToken token, DownloadRequest request)
        {
            return Call("informative", p => new Informative.Client(p), c => c.download(token, request));
        }

        /// <summary>
        /// Opens a connection to the service, makes one call and closes the connection (the client
        /// disposes its protocol, which closes the socket).
        /// </summary>
        private TResult Call<TClient, TResult>(string service, Func<TProtocol, TClient> create, Func<TClient, TResult> call)
            where TClient : IDisposable
        {
            int port;
            if (!_ports.TryGetValue(service, out port))
            {
                throw new InvalidOperationException(String.Format(CultureInfo.InvariantCulture, "No port for the hub service '{0}' in the configuration", service));
            }
            TSocket socket = new TSocket(_host, port, _timeout);
            using (TClient client = create(new TBinaryProtocol(socket)))
            {
                socket.Open();
                return call(client);
            }
        }
    }
}
