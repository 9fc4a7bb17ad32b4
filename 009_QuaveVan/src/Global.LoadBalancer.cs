/*
 * Holds the process-wide state shared by the load balancer's classes. Initialize loads
 * ConfigurationSettings from JSON under VBRPath and copies the client poll interval out of it. It
 * also keeps the single DefaultLoadBalancerServer, the queue of accepted socket clients, the
 * session dictionary, the web and websocket URIs, and the ordered request modules.
 */
using System;
using System.Collections.Concurrent;
using System.IO;
using System.Runtime.Serialization.Json;
using QuaveVan.CalneNex;
using QuaveVan.Endpoint;
using QuaveVan.Webserver;
using apd.Sockets;
using LoadBalancer.Net;
using Environment = System.Environment;

namespace QuaveVan
{
    internal static class Global
    {
        static internal void Initialize()
        {
            // settingsEx.json takes precedence over settings.json; if neither exists, Initialize
            // throws.
            var _configFilePath = Path.Combine(Environment.GetEnvironmentVariable("VBRPath"), "config/settingsEx.json");
            if (!File.Exists(_configFilePath))
            {
                _configFilePath = Path.Combine(Environment.GetEnvironmentVariable("VBRPath"), "config/settings.json");
                if (!File.Exists(_configFilePath))
                {
                    throw new Exception("Configuration file 'settings.json' not found.");
                }
            }
            // Any exception from opening or deserializing propagates to the caller, so the
            // QuaveVan constructor throws too.
            var fs = new FileStream(_configFilePath, FileMode.Open);
            var serializer = new DataContractJsonSerializer(typeof(ConfigurationSettings));
            HostLog.Info(string.Format("Configuration settings: {0}, serializer {1}, fs {2}", _configFilePath, serializer, fs));
            _configurationSettings = (ConfigurationSettings)serializer.ReadObject(fs);
            HostLog.Info(string.Format("Configuration settings loaded, serverName {0}....", _configurationSettings.listeneraddress));
            ClientPollTimer = _configurationSettings.clientpolltimer;
            fs.Close();
        }

        public static ConfigurationSettings _configurationSettings;

        /// <summary>
        /// Created when Global is first used; construction only builds its empty server list and
        /// factory, so nothing runs until Start.
        /// </summary>
        public static DefaultLoadBalancerServer LoadBalancerServer { get; } = new DefaultLoadBalancerServer();

        public static int ClientPollTimer;

        public static ConcurrentQueue<IPClient> IpClients = new ConcurrentQueue<IPClient>();

        /// <summary>
        /// Keyed by server Guidkey; the Nancy bootstrapper looks sessions up by the part of ssid
        /// before the first dash.
        /// </summary>
        public static readonly ConcurrentDictionary<string, SessionData> GlobalSessionDataDictionary = new ConcurrentDictionary<string, SessionData>();

        /// <summary>
        /// Set by LoadBalanceServer.StartLoadBalancer from its configuration.
        /// </summary>
        public static Uri[] BaseUri{ get; internal set; }

        public static Uri WebsocketUri { get; internal set; }

        /// <summary>
        /// The request handlers of the load-balancer socket, tried in this order.
        /// </summary>
        internal static readonly System.Collections.Generic.List<SocketModule> ModuleList = SocketModule.CreateModules();
    }
}
