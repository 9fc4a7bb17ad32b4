using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Newtonsoft.Json;

namespace QuaveVan
{
    /// <summary>
    /// A dispatcher slave registered with the master; stored as an entry of Dispatcher\rdpservers.ini under
    /// VBRPath, in the format that the configurator and the installer write.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class RemoteServerBase
    {
        [JsonProperty("description")]
        public string Description { get; set; }

        /// <summary>"ip:port" (or "host:port") of the slave.</summary>
        [JsonProperty("ipServer")]
        public string ServerEndPoint { get; set; }

        [JsonProperty("maxSession")]
        public int MaxSession { get; set; }

        [JsonProperty("baseUri")]
        public string BaseUri { get; set; }

        /// <summary>The address part of ServerEndPoint, without the port.</summary>
        public string ServerIpOrName
        {
            get { return (ServerEndPoint ?? string.Empty).Split(':')[0]; }
        }

        /// <summary>Reported by the slave (POST slavestatus); kept in memory only.</summary>
        public ServerStatus Status { get; set; }
    }

    /// <summary>The slaves known to the master (GetRemoteServer), read from and saved to rdpservers.ini.</summary>
    public class CRemoteServerFactory
    {
        private readonly object _lock = new object();
        private List<RemoteServerBase> _servers = new List<RemoteServerBase>();

        public static string FilePath
        {
            get { return Path.Combine(Environment.GetEnvironmentVariable("VBRPath") ?? string.Empty, "Dispatcher", "rdpservers.ini"); }
        }

        /// <summary>Reads the file again; false when read, true when it is missing or not valid.</summary>
        public bool Loaddati()
        {
            try
            {
                if (!File.Exists(FilePath)) return true;
                var servers = JsonConvert.DeserializeObject<List<RemoteServerBase>>(File.ReadAllText(FilePath));
                lock (_lock) _servers = servers ?? new List<RemoteServerBase>();
                return false;
            }
            catch (Exception ex)
            {
                HostLog.Error($"{DateTime.Now} Reading remote servers '{FilePath}': {ex.Message}");
                return true;
            }
        }

        /// <summary>
        /// Adds the server given as JSON, or replaces the one with the same address. Returns false when
        /// done, true when the JSON is not a server.
        /// </summary>
        public bool CaricaServer(string json)
        {
            try
            {
                var server = JsonConvert.DeserializeObject<RemoteServerBase>(json);
                if (server == null || string.IsNullOrEmpty(server.ServerEndPoint)) return true;
                lock (_lock)
                {
                    _servers.RemoveAll(s => s.ServerIpOrName == server.ServerIpOrName);
                    _servers.Add(server);
                }
                return false;
            }
            catch (Exception ex)
            {
                HostLog.Error($"{DateTime.Now} Loading remote server {json}: {ex.Message}");
                return true;
            }
        }

        /// <summary>Writes every server to the file; false when written, true on an error.</summary>
        public bool Save()
        {
            try
            {
                string json;
                lock (_lock) json = JsonConvert.SerializeObject(_servers);
                Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
                File.WriteAllText(FilePath, json);
                return false;
            }
            catch (Exception ex)
            {
                HostLog.Error($"{DateTime.Now} Saving remote servers '{FilePath}': {ex.Message}");
                return true;
            }
        }

        public List<RemoteServerBase> GetServers()
        {
            lock (_lock) return _servers.ToList();
        }

        /// <summary>The server with that address (without port), or null.</summary>
        public RemoteServerBase GetServerInfo(string serverIpOrName)
        {
            lock (_lock) return _servers.FirstOrDefault(s => s.ServerIpOrName == serverIpOrName);
        }
    }
}
