using System;
using System.Collections.Generic;
using LoadBalancer.Net.Commands;
using Newtonsoft.Json.Linq;

namespace QuaveVan.CalneNex
{
    /// <summary>
    /// A request handler of the load-balancer socket: LoadBalancerServer hands it every request that
    /// holds its key and sends back what Start returns.
    /// </summary>
    internal class SocketModule
    {
        private readonly Func<JObject, IPClient, string> _start;

        public SocketModule(string key, Func<JObject, IPClient, string> start)
        {
            this.key = key;
            _start = start;
        }

        public string key { get; private set; }

        public string Start(JObject request, object ipclient, APDSocketMessagePool pool)
        {
            return _start(request, ipclient as IPClient);
        }

        internal static List<SocketModule> CreateModules()
        {
            return new List<SocketModule> { new SocketModule(LbCommands.Associate, Associate) };
        }

        /// <summary>
        /// A server associates its connection: it becomes the remote host of the master and its
        /// session data (client count) is added or replaced, as authenticated. The association counts
        /// as one live client while the connection lasts, so an idle server is not purged as expired.
        /// </summary>
        private static string Associate(JObject request, IPClient client)
        {
            var id = (string)request["id"];
            var args = request[LbCommands.Associate] as JObject;
            var server = args?.ToObject<ServerIdentification>();
            if (client == null || server == null || string.IsNullOrEmpty(server.Guidkey) || string.IsNullOrEmpty(server.InstanceID))
                return Response("error", new JObject { { "code", -1002 }, { "message", "associate needs Guidkey and InstanceID" } }, id);
            var clients = (args.Value<int?>("ClientCount") ?? 0) + 1;

            var host = new HostRemoteSession(client, server);
            client.Host = host;
            Global.LoadBalancerServer.AssociateRemoteHost(host);
            var session = Global.GlobalSessionDataDictionary.AddOrUpdate(server.Guidkey,
                key => new SessionData(host) { Server = server, ClientCount = clients, Authenticated = true },
                (key, old) =>
                {
                    old.Host = host;
                    old.Server = server;
                    old.ClientCount = clients;
                    old.Authenticated = true;
                    return old;
                });
            HostLog.Info($"{DateTime.Now} Server {server.Guidkey} ({server.Description}) associated from {client.RemoteEndPoint}, {session.Sessions} session(s)");
            return Response(LbCommands.Associate, new JObject
            {
                { "Guidkey", session.Server.Guidkey },
                { "ClientCount", session.Sessions },
                { "Authenticated", session.Authenticated }
            }, id);
        }

        /// <summary>The connection of an associated server ended: its association no longer counts.</summary>
        internal static void Release(IPClient client)
        {
            foreach (var session in Global.GlobalSessionDataDictionary.Values)
            {
                if (client.Host == null || session.Host != client.Host) continue;
                session.Host = null;
                session.ClientCount--;
                HostLog.Info($"{DateTime.Now} Server {session.Server.Guidkey} disconnected, {session.ClientCount} client(s)");
            }
        }

        /// <summary>{"jsonrpc":"2.0","result":{name:value,"id":id}}, the shape of the socket's error replies.</summary>
        internal static string Response(string name, JToken value, string id)
        {
            var result = new JObject { { name, value }, { "id", id } };
            return new JObject { { "jsonrpc", "2.0" }, { "result", result } }.ToString(Newtonsoft.Json.Formatting.None);
        }
    }
}
