// A hub on 127.0.0.1 for the tests: one TCP listener per Thrift service on a free port, served by
// 056's generated Processor where the generated code holds one, else by replies that the test writes
// with the generated argument and result structs. It also writes the DORBERIA configuration file.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using com.solradex.auth.thrift;
using Thrift;
using Thrift.Protocol;
using Thrift.Transport;

namespace Thrift.Tests
{
    internal sealed class ServiceListener : IDisposable
    {
        private readonly TcpListener _listener;
        private readonly Func<TProtocol, TProtocol, bool> _serve;

        public ServiceListener(Func<TProtocol, TProtocol, bool> serve)
        {
            _serve = serve;
            _listener = new TcpListener(IPAddress.Loopback, 0);
            _listener.Start();
            new Thread(Accept) { IsBackground = true }.Start();
        }

        public int Port
        {
            get { return ((IPEndPoint)_listener.LocalEndpoint).Port; }
        }

        /// <summary>Serves replies written by the test: each method name maps to a reader of its arguments that returns the result struct.</summary>
        public static ServiceListener Replying(Dictionary<string, Func<TProtocol, TBase>> methods)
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
            });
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

    /// <summary>The hub: an auth service that gives a token for the right nonce, plus the services a test adds.</summary>
    internal sealed class HubFixture : IDisposable
    {
        public const string Professionista = "RSSMRA80A01H501U";
        public const string Nonce = "SUB01";
        public const string Token = "tok-" + Professionista;

        private readonly List<ServiceListener> _listeners = new List<ServiceListener>();
        private readonly Dictionary<string, int> _ports = new Dictionary<string, int>();
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "dorberia-" + Guid.NewGuid().ToString("N"));

        public HubFixture()
        {
            Add("auth", ServiceListener.Replying(new Dictionary<string, Func<TProtocol, TBase>>
            {
                ["authRequest"] = ServiceListener.On<Auth.authRequest_args>(a =>
                {
                    var r = new Auth.authRequest_result();
                    if (a.CodiceFiscaleOPiva == Professionista && a.Nonce == Nonce)
                        r.Success = new SecurityToken { Token = Token };
                    else
                        r.AuthException = new AuthenticationException { Message = "nonce non valido per " + a.CodiceFiscaleOPiva };
                    return r;
                })
            }));
        }

        public HubFixture Add(string service, ServiceListener listener)
        {
            _listeners.Add(listener);
            _ports[service] = listener.Port;
            return this;
        }

        public static void CheckToken(SecurityToken token)
        {
            if (token == null || token.Token != Token)
                throw new AuthenticationException { Message = "token non valido" };
        }

        /// <summary>Writes DORBERIA_config.xml with the ports of the services started so far.</summary>
        public string WriteConfig()
        {
            Directory.CreateDirectory(_dir);
            var sb = new System.Text.StringBuilder("<hub host=\"127.0.0.1\" timeout=\"5000\">");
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

        public DORBERIA.HUBClient Connect()
        {
            var client = new DORBERIA.HUBClient();
            var init = client.Initialize(WriteConfig(), Professionista, Nonce);
            if (!init.Status)
                throw new InvalidOperationException(init.Message);
            return client;
        }

        public void Dispose()
        {
            foreach (var l in _listeners)
                l.Dispose();
            try { Directory.Delete(_dir, true); } catch (IOException) { }
        }
    }
}
