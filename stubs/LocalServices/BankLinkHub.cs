// Stand-in (not the product's service) of the BankLink hub that 019_DORBERIA (through 185's HubClient) calls over
// Thrift, for its tests (Thrift.Tests) and its example: one TCP listener on 127.0.0.1 per service, on the port that a
// DORBERIA_config.xml names or a free one. auth gives a token only for its professional and nonce; every other call
// must carry a token it gave. The registry (anagrafe, served by 056's generated Processor) keeps the professional's
// profile and the companies created; upload keeps the records of each CBI file sent with the SIA and IBAN of its RH
// header (" RH" + SIA of 5 + IBAN) and refuses a file without one, informative hands the records of the SIA and IBAN
// asked, not yet acknowledged, out in an extraction, and comunicaElaborazione acknowledges an extraction it handed out.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Xml.Linq;
using com.solradex.anagrafe.sec.thrift;
using com.solradex.anagrafe.thrift;
using com.solradex.auth.thrift;
using com.solradex.informative;
using com.solradex.upload.thrift;
using Thrift.Protocol;
using Thrift.Transport;

namespace LocalServices
{
    /// <summary>A TCP listener serving one Thrift service (binary protocol), on the port given or a free one.</summary>
    public sealed class ServiceListener : IDisposable
    {
        private readonly TcpListener _listener;
        private readonly Func<TProtocol, TProtocol, bool> _serve;

        public ServiceListener(Func<TProtocol, TProtocol, bool> serve, int port = 0)
        {
            _serve = serve;
            _listener = new TcpListener(IPAddress.Loopback, port);
            _listener.Start();
            new Thread(Accept) { IsBackground = true }.Start();
        }

        public int Port
        {
            get { return ((IPEndPoint)_listener.LocalEndpoint).Port; }
        }

        /// <summary>Serves a service that has no generated Processor: each method name maps to a reader of its arguments that returns the result struct.</summary>
        public static ServiceListener Replying(Dictionary<string, Func<TProtocol, TBase>> methods, int port = 0)
        {
            return new ServiceListener((iprot, oprot) =>
            {
                TMessage msg = iprot.ReadMessageBegin();
                TBase result = methods[msg.Name](iprot);
                iprot.ReadMessageEnd();
                oprot.WriteMessageBegin(new TMessage(msg.Name, TMessageType.Reply, msg.SeqID));
                result.Write(oprot);
                oprot.WriteMessageEnd();
                oprot.Transport.Flush();
                return true;
            }, port);
        }

        public static Func<TProtocol, TBase> On<TArgs>(Func<TArgs, TBase> answer) where TArgs : TBase, new()
        {
            return iprot =>
            {
                TArgs args = new TArgs();
                args.Read(iprot);
                return answer(args);
            };
        }

        private void Accept()
        {
            while (true)
            {
                TcpClient client;
                try
                {
                    client = _listener.AcceptTcpClient();
                }
                catch (Exception)
                {
                    return;
                }
                using (client)
                {
                    client.ReceiveTimeout = 5000;
                    client.SendTimeout = 5000;
                    NetworkStream stream = client.GetStream();
                    TBinaryProtocol prot = new TBinaryProtocol(new TStreamTransport(stream, stream));
                    try
                    {
                        while (_serve(prot, prot))
                        {
                        }
                    }
                    catch (IOException)
                    {
                        // the client closed its connection after its call
                    }
                }
            }
        }

        public void Dispose()
        {
            _listener.Stop();
        }
    }

    /// <summary>The hub: its auth service, plus the services added; it writes the DORBERIA configuration of their ports.</summary>
    public sealed class BankLinkHub : IDisposable
    {
        public readonly string Professionista;
        public readonly string Nonce;
        private readonly HashSet<string> _tokens = new HashSet<string>();
        private readonly Dictionary<string, int> _fixedPorts;
        private readonly List<ServiceListener> _listeners = new List<ServiceListener>();
        private readonly Dictionary<string, int> _ports = new Dictionary<string, int>();
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "dorberia-" + Guid.NewGuid().ToString("N"));
        private readonly List<com.solradex.informative.Record> _records = new List<com.solradex.informative.Record>();
        /// <summary>The SIA and IBAN ("SIA IBAN") of the file of each record kept.</summary>
        private readonly Dictionary<com.solradex.informative.Record, string> _accounts = new Dictionary<com.solradex.informative.Record, string>();
        private readonly Dictionary<string, List<com.solradex.informative.Record>> _extractions = new Dictionary<string, List<com.solradex.informative.Record>>();
        private int _lastRecord, _lastExtraction; // the last ids given (the counts shrink on an acknowledgement)

        /// <param name="configPath">A DORBERIA_config.xml whose ports the services take; null for free ports.</param>
        public BankLinkHub(string professionista, string nonce, string configPath = null)
        {
            Professionista = professionista;
            Nonce = nonce;
            if (configPath != null)
                _fixedPorts = XElement.Load(configPath).Elements("service").ToDictionary(s => (string)s.Attribute("name"), s => (int)s.Attribute("port"));
            Add("auth", ServiceListener.Replying(new Dictionary<string, Func<TProtocol, TBase>>
            {
                ["authRequest"] = ServiceListener.On<Auth.authRequest_args>(a =>
                {
                    var r = new Auth.authRequest_result();
                    if (a.CodiceFiscaleOPiva == Professionista && a.Nonce == Nonce)
                    {
                        r.Success = new SecurityToken { Token = "tok-" + Guid.NewGuid().ToString("N") };
                        _tokens.Add(r.Success.Token);
                    }
                    else
                        r.AuthException = new AuthenticationException { Message = "nonce non valido per " + a.CodiceFiscaleOPiva };
                    return r;
                })
            }, PortOf("auth")));
        }

        /// <summary>The port the configuration gives the service, or 0 (a free one).</summary>
        public int PortOf(string service)
        {
            int port;
            return _fixedPorts != null && _fixedPorts.TryGetValue(service, out port) ? port : 0;
        }

        public BankLinkHub Add(string service, ServiceListener listener)
        {
            _listeners.Add(listener);
            _ports[service] = listener.Port;
            return this;
        }

        /// <summary>Throws the hub's AuthenticationException unless the token is one it gave.</summary>
        public void CheckToken(SecurityToken token)
        {
            if (token == null || !_tokens.Contains(token.Token ?? ""))
                throw new AuthenticationException { Message = "token non valido" };
        }

        /// <summary>Adds the registry (anagrafe), through 056's generated Processor.</summary>
        public BankLinkHub AddRegistry(Registry registry)
        {
            var processor = new AnagrafeSec.Processor(registry);
            return Add("anagrafe", new ServiceListener(processor.Process, PortOf("anagrafe")));
        }

        /// <summary>Adds upload (CBI files, acknowledgements) and informative (downloads) over the records the hub keeps.</summary>
        public BankLinkHub AddMovements()
        {
            Add("upload", ServiceListener.Replying(new Dictionary<string, Func<TProtocol, TBase>>
            {
                ["uploadCbi"] = ServiceListener.On<Upload.uploadCbi_args>(a =>
                {
                    var r = new Upload.uploadCbi_result();
                    try
                    {
                        CheckToken(a.SecurityToken);
                        string[] lines = Encoding.UTF8.GetString(a.File).Split(new[] { "\r\n", "\n" }, StringSplitOptions.RemoveEmptyEntries);
                        string header = lines.FirstOrDefault(line => line.StartsWith(" RH") && line.Length > 8);
                        if (header == null)
                        {
                            r.ValidationException = new com.solradex.upload.thrift.ValidationException { Message = a.NomeFile + ": manca il record di testa RH" };
                            return r;
                        }
                        string account = header.Substring(3, 5) + " " + header.Substring(8).Trim();
                        foreach (string line in lines)
                        {
                            var record = new com.solradex.informative.Record
                            {
                                Id = (++_lastRecord).ToString(), IdContesto = a.NomeFile, Progressivo = _lastRecord.ToString("0000"),
                                Tipo = line.Length >= 3 ? line.Substring(1, 2) : line, Data = DateTime.Today.ToString("yyyyMMdd"),
                                Record_ = Convert.ToBase64String(Encoding.UTF8.GetBytes(line))
                            };
                            _records.Add(record);
                            _accounts[record] = account;
                        }
                        r.Success = new List<com.solradex.upload.thrift.Esito> { new com.solradex.upload.thrift.Esito { Msg = lines.Length + " record acquisiti", Count = lines.Length } };
                    }
                    catch (AuthenticationException e) { r.AuthException = e; }
                    return r;
                }),
                ["comunicaElaborazione"] = ServiceListener.On<Upload.comunicaElaborazione_args>(a =>
                {
                    var r = new Upload.comunicaElaborazione_result();
                    try
                    {
                        CheckToken(a.SecurityToken);
                        List<com.solradex.informative.Record> records;
                        if (!_extractions.TryGetValue(a.Request.IdEstrazione ?? "", out records))
                            r.GenericError = new com.solradex.upload.thrift.GenericError { Code = "E02", Message = "estrazione " + a.Request.IdEstrazione + " sconosciuta" };
                        else
                        {
                            records.ForEach(rec => { _records.Remove(rec); _accounts.Remove(rec); });
                            _extractions.Remove(a.Request.IdEstrazione);
                            r.Success = new AckResponse();
                        }
                    }
                    catch (AuthenticationException e) { r.AuthException = e; }
                    return r;
                })
            }, PortOf("upload")));
            return Add("informative", ServiceListener.Replying(new Dictionary<string, Func<TProtocol, TBase>>
            {
                ["download"] = ServiceListener.On<Informative.download_args>(a =>
                {
                    var r = new Informative.download_result();
                    try
                    {
                        CheckToken(a.SecurityToken);
                        Intervallo period = a.Request.Intervallo;
                        var asked = new HashSet<string>(a.Request.Aziende.Azienda.SelectMany(az => az.Conti.Iban.Select(iban => az.Sia + " " + iban)));
                        List<com.solradex.informative.Record> records = _records.Where(rec => a.Request.Utente.Id == Professionista && asked.Contains(_accounts[rec])
                            && string.CompareOrdinal(rec.Data, period.DataDa) >= 0 && string.CompareOrdinal(rec.Data, period.DataA) <= 0).ToList();
                        string id = "EX-" + (++_lastExtraction);
                        _extractions[id] = records;
                        r.Success = new DownloadResponse
                        {
                            IdEstrazione = id,
                            Estrazioni = new Estrazioni { Estrazione = new List<Estrazione> { new Estrazione { Cbi = new Cbi { Records = new Records { Record = records } } } } }
                        };
                    }
                    catch (AuthenticationException e) { r.AuthException = e; }
                    return r;
                })
            }, PortOf("informative")));
        }

        /// <summary>Writes DORBERIA_config.xml with the ports of the services started so far.</summary>
        public string WriteConfig()
        {
            Directory.CreateDirectory(_dir);
            var sb = new StringBuilder("<hub host=\"127.0.0.1\" timeout=\"5000\">");
            foreach (var p in _ports)
                sb.AppendFormat("<service name=\"{0}\" port=\"{1}\" />", p.Key, p.Value);
            sb.Append("</hub>");
            string path = Path.Combine(_dir, "DORBERIA_config.xml");
            File.WriteAllText(path, sb.ToString());
            return path;
        }

        public string WriteFile(string name, byte[] content)
        {
            Directory.CreateDirectory(_dir);
            string path = Path.Combine(_dir, name);
            File.WriteAllBytes(path, content);
            return path;
        }

        public void Dispose()
        {
            foreach (var l in _listeners)
                l.Dispose();
            try { Directory.Delete(_dir, true); } catch (IOException) { }
        }
    }

    /// <summary>The registry side of the hub: the professional's profile and the companies created.</summary>
    public sealed class Registry : AnagrafeSec.Iface
    {
        private readonly BankLinkHub _hub;
        public readonly Dictionary<string, com.solradex.anagrafe.thrift.Azienda> Aziende = new Dictionary<string, com.solradex.anagrafe.thrift.Azienda>();
        /// <summary>The professional as the registry knows him (his companies are added when read).</summary>
        public Professionista Profile = new Professionista();
        public CFAzienda LastCrea;

        public Registry(BankLinkHub hub)
        {
            _hub = hub;
        }

        private com.solradex.anagrafe.thrift.Azienda Find(SecurityToken token, CFSia param)
        {
            _hub.CheckToken(token);
            com.solradex.anagrafe.thrift.Azienda a;
            if (param.CodiceFiscaleOPIva != _hub.Professionista || !Aziende.TryGetValue(param.Sia, out a))
                throw new com.solradex.anagrafe.thrift.ValidationException { Code = "E01", Message = "SIA " + param.Sia + " sconosciuto" };
            return a;
        }

        public Professionista leggi(SecurityToken token, string cf)
        {
            _hub.CheckToken(token);
            if (cf != _hub.Professionista)
                throw new com.solradex.anagrafe.thrift.ValidationException { Code = "E02", Message = "professionista " + cf + " sconosciuto" };
            Profile.CodiceFiscaleOPiva = cf;
            Profile.SubId = _hub.Nonce;
            Profile.Aziende = Aziende.Values.ToList();
            return Profile;
        }

        public com.solradex.anagrafe.thrift.Azienda creaAzienda(SecurityToken token, CFAzienda param)
        {
            _hub.CheckToken(token);
            LastCrea = param;
            var a = new com.solradex.anagrafe.thrift.Azienda
            {
                CodiceFiscaleOPIva = param.Azienda.CodiceFiscaleOPIva, RagioneSociale = param.Azienda.RagioneSociale,
                Sia = param.Azienda.Sia, TipoSia = param.Azienda.TipoSia, AggiornatoIl = 0L, UltimaLettura = 0L,
                Iban = new List<string>()
            };
            Aziende[a.Sia] = a;
            return a;
        }

        public com.solradex.anagrafe.thrift.Azienda leggiAzienda(SecurityToken token, CFSia param)
        {
            return Find(token, param);
        }

        public com.solradex.anagrafe.thrift.Azienda eliminaAzienda(SecurityToken token, CFSia param)
        {
            var a = Find(token, param);
            Aziende.Remove(param.Sia);
            return a;
        }

        /// <summary>Gives the company one of the professional's free licences.</summary>
        public com.solradex.anagrafe.thrift.Azienda attivaLicenza(SecurityToken token, CFSia param)
        {
            var a = Find(token, param);
            if (Profile.LibereLicenze <= 0)
                throw new com.solradex.anagrafe.thrift.GenericError { Code = "L01", Message = "nessuna licenza disponibile" };
            if (a.Licenze != null && a.Licenze.Count > 0)
                throw new com.solradex.anagrafe.thrift.GenericError { Code = "L03", Message = "licenza già attiva" };
            Profile.LibereLicenze--;
            a.Licenze = new List<Licenza> { new Licenza { Pacchetto = "BANKLINK", PacchettoAttivatoIl = (long)(DateTime.UtcNow - new DateTime(1970, 1, 1)).TotalMilliseconds } };
            return a;
        }

        /// <summary>Takes the company's licence back among the professional's free ones.</summary>
        public com.solradex.anagrafe.thrift.Azienda disattivaLicenza(SecurityToken token, CFSia param)
        {
            var a = Find(token, param);
            if (a.Licenze == null || a.Licenze.Count == 0)
                throw new com.solradex.anagrafe.thrift.GenericError { Code = "L02", Message = "licenza non attiva" };
            a.Licenze = null;
            Profile.LibereLicenze++;
            return a;
        }

        public string crea(SecurityToken token, CreaProfessionista elemento) { throw new NotSupportedException(); }
        public string elimina(SecurityToken token, string cf) { throw new NotSupportedException(); }
        public Professionista aggiungiLicenza(SecurityToken token, string cf, Licenza licenza) { throw new NotSupportedException(); }
        public string valida(SecurityToken token, string cf, string sia) { throw new NotSupportedException(); }
        public List<Professionista> elencoSoggetti(SecurityToken token, long scadenzaIl) { throw new NotSupportedException(); }
        public List<Professionista> elencoSoggettiAttiviSolbero(SecurityToken token) { throw new NotSupportedException(); }
        public List<Professionista> elencoSoggettiNonAttiviSolbero(SecurityToken token) { throw new NotSupportedException(); }
        public string asXML(SecurityToken token, string xml) { throw new NotSupportedException(); }
        public List<string> findAllActive(SecurityToken token) { throw new NotSupportedException(); }
        public void updateLastRead(SecurityToken token, string sia) { throw new NotSupportedException(); }
    }
}
