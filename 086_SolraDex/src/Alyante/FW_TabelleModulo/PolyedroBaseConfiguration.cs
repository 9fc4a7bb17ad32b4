using System.Runtime.Serialization;

namespace SolraDex.Alyante.FW_TabelleModulo
{
    /// <summary>
    /// The connection data of the Polyedro portal shared by all its services: PolyedroWSFWBiz reads
    /// it from the menu service (1) and the authentication service (4) rows of FW90_TPSERVICES and
    /// publishes it to every service row.
    /// </summary>
    [DataContract(Namespace = "")]
    public class PolyedroBaseConfiguration
    {
        /// <summary>Scheme and host of the portal, without path.</summary>
        [DataMember]
        public string BaseUrl { get; set; }
        [DataMember]
        public int Port { get; set; }
        [DataMember]
        public string DispatcherAddress { get; set; }
        [DataMember]
        public string Server { get; set; }
        [DataMember]
        public string Database { get; set; }
        [DataMember]
        public string Username { get; set; }
        [DataMember]
        public string Password { get; set; }
        [DataMember]
        public string Grouping { get; set; }
        [DataMember]
        public string MenuEntry { get; set; }
        [DataMember]
        public int ProcedureId { get; set; }
    }
}
