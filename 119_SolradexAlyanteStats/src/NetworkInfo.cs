/*
 * Describes the machines of a network as a list of clients, each with hardware and software
 * details. NetworkInfo and every ClientInfo start in Mode Reset. Each client creates its
 * HardwareInfo and SoftwareInfo at once, so fields can be set without null checks. Unknown values
 * default to "?", and the few properties that get no default stay null and are left out of the
 * XML.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

using Solradex.Alyante.Stats.Fwk;

namespace Solradex.Alyante.Stats {
    public class NetworkInfo : SerializableList<ClientInfo> {
        #region Constructor

        public NetworkInfo() {
            Mode = SendMode.Reset;
            Items = new List<ClientInfo>();
        }
        #endregion

        #region Public Properies

        [XmlAttribute()]
        public SendMode Mode { get; set; }

        /// <summary>
        /// XmlElement on the list writes one Client element per entry directly under this element,
        /// with no wrapper.
        /// </summary>
        [XmlElement("Client")]
        public override List<ClientInfo> Items {
            get;
            set;
        }

        #endregion
    }

    [XmlType("Client")]
    public class ClientInfo {
        #region Constructor

        public ClientInfo() {
            UserName = "?";
            SessionName = "?";
            BiosUUID = "?";
            Mode = SendMode.Reset;
            Hardware = new HardwareInfo();
            Software = new SoftwareInfo();
        }

        #endregion

        #region Public Properies

        /// <summary>
        /// Name gets no default, so a client without one has no Name attribute.
        /// </summary>
        [XmlAttribute()]
        public string Name { get; set; }

        /// <summary>
        /// The constructor does not set this, so it holds the enum's first member, AppServer, and
        /// that is what is written unless a caller changes it.
        /// </summary>
        [XmlAttribute()]
        public ClientType Type { get; set; }

        [XmlAttribute()]
        public string UserName { get; set; }

        [XmlAttribute()]
        public string SessionName { get; set; }

        [XmlAttribute()]
        public string BiosUUID { get; set; }

        [XmlAttribute()]
        public SendMode Mode { get; set; }


        public HardwareInfo Hardware { get; set; }

        public SoftwareInfo Software { get; set; }
        #endregion

        #region Enums
        /// <summary>
        /// Written as the member name, such as DBServer, not as a number.
        /// </summary>
        public enum ClientType
        {
            AppServer,
            DBServer,
            Client,
            Terminal,
            Other
        };
        #endregion
    }

    public class HardwareInfo {
        #region Constructor

        public HardwareInfo() {
            Processor = "?";
            Bits = "?";
            Core = "?";
            Display = "?";
            DisplayMode = "?";
        }
        #endregion

        #region Public Properies

        [XmlAttribute()]
        public string Processor { get; set; }

        [XmlAttribute()]
        public string Bits { get; set; }

        [XmlAttribute()]
        public string Core { get; set; }

        /// <summary>
        /// LogicProcessor and RAM are the only hardware fields without a "?" default, so they are
        /// omitted while null.
        /// </summary>
        [XmlAttribute()]
        public string LogicProcessor { get; set; }

        [XmlAttribute()]
        public string RAM { get; set; }

        [XmlAttribute()]
        public string Display { get; set; }

        [XmlAttribute()]
        public string DisplayMode { get; set; }
        #endregion
    }

    public class SoftwareInfo {
        #region Constructor 
        public SoftwareInfo() {
            OS = "?";
            OSVersion = "?";
            OSArchitecture = "?";
            OSBits = "?"; 
            SQLNumericVersion = "?";
            SQLLanguage = "?";
            SQLEdition = "?";

            OfficeVersion = "?";
        }
        #endregion

        #region Public Properies

        [XmlAttribute()]
        public string OS { get; set; }

        [XmlAttribute()]
        public string OSVersion { get; set; }

        [XmlAttribute()]
        public string OSArchitecture { get; set; }

        [XmlAttribute()]
        public string OSBits { get; set; }

        [XmlAttribute()]
        public string SQLNumericVersion { get; set; }

        [XmlAttribute()]
        public string SQLLanguage { get; set; }

        [XmlAttribute()]
        public string SQLEdition { get; set; }

        [XmlAttribute()]
        public string OfficeVersion { get; set; }

        /// <summary>
        /// Typed as CustomExtension and null by default, so no Custom element appears until one is
        /// set.
        /// </summary>
        public CustomExtension Custom { get; set; }
        #endregion
    }
}
