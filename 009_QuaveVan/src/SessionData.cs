using System.Collections.Generic;
using System.Runtime.Serialization;

namespace QuaveVan
{
    /// <summary>
    /// One server of the cluster as autorun_applications.json under VBRPath lists it and as a server
    /// that associates over the socket describes itself.
    /// </summary>
    [DataContract]
    public class ServerIdentification
    {
        /// <summary>Key of the server's session data; client ssids start with it.</summary>
        [DataMember] public string Guidkey { get; set; }
        [DataMember] public string InstanceID { get; set; }
        /// <summary>Holds the machine name of the server.</summary>
        [DataMember] public string Description { get; set; }
        /// <summary>Where requests of the server's sessions are redirected.</summary>
        [DataMember] public string BaseUri { get; set; }
        [DataMember] public int MaximumInstances { get; set; }
    }

    [DataContract]
    public class ServerIdentificationDataIn
    {
        [DataMember] public List<ServerIdentification> Servers { get; set; }
    }

    [DataContract]
    public class ServerIdentificationDataOut
    {
        [DataMember] public List<ServerIdentification> Servers { get; set; }
    }

    /// <summary>The client sessions that one server holds.</summary>
    [DataContract]
    public class SessionData
    {
        /// <param name="host">The associated server connection; null for a server only read from the file.</param>
        public SessionData(HostRemoteSession host)
        {
            Host = host;
        }

        internal HostRemoteSession Host { get; set; }

        [DataMember] public ServerIdentification Server { get; set; }
        /// <summary>The client sessions, and the association of a connected server (Host) as one more.</summary>
        [DataMember] public int ClientCount { get; set; }

        /// <summary>The client sessions alone.</summary>
        internal int Sessions
        {
            get { return Host == null ? ClientCount : ClientCount - 1; }
        }
        [DataMember] public bool Authenticated { get; set; }
    }

    [DataContract]
    public class SessionDataList
    {
        [DataMember] public Dictionary<string, SessionData> Sessions { get; set; }
    }

    /// <summary>config/settings.json (or settingsEx.json) under VBRPath.</summary>
    [DataContract]
    public class ConfigurationSettings
    {
        [DataMember] public string listeneraddress { get; set; }
        /// <summary>Milliseconds between two looks for newly connected servers.</summary>
        [DataMember] public int clientpolltimer { get; set; }
    }

    /// <summary>The snapshot written to config/snapshots.json.</summary>
    [DataContract]
    public class ApplicationSettings
    {
        [DataMember] public Dictionary<string, ApplicationInfo> Applications { get; set; }
    }

    [DataContract]
    public class ApplicationInfo
    {
        [DataMember] public int MaximumInstances { get; set; }
        [DataMember] public ApplicationData Description { get; set; }
    }

    [DataContract]
    public class ApplicationData
    {
        [DataMember] public string artinumber { get; set; }
    }
}
