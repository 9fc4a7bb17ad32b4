/*
 * Builds the header of a statistics bag, with root element "info", and the "data" message root for
 * XmlSerializer. BagInfo fills itself with fixed defaults, a new session id and the creation time,
 * and creates its sys and env children. Those children read OS and machine facts as they are
 * constructed. StatisticMessage wraps a StatisticalErpData under the AL element, so the serializer
 * writes data/AL as the message body. Nothing here is static or shared, so each new BagInfo gets
 * its own Sid and timestamp.
 */
using System;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    [XmlRoot(ElementName = "info")]
    public class BagInfo {
        /// <summary>
        /// Chains to the parameterless constructor first, so every default is in place before Uuid
        /// is set. That constructor alone leaves Uuid null, and XmlSerializer then omits the uuid
        /// element.
        /// </summary>
        public BagInfo(string uiid)
            : this() {
            Uuid = uiid;
        }
        public BagInfo() {
            Version = "20120001";
            App = "local";
            Sid_file = string.Empty;
            // Tick count of the local time as a decimal string, in 100-nanosecond units since
            // midnight of 1 January of year 1.
            CreationDate = System.DateTime.Now.Ticks.ToString();
            Node = "local";
            // A new GUID with its hyphens removed, which leaves 32 hex digits.
            Sid = System.Guid.NewGuid().ToString().Replace("-", "");
            LibalAlyante = "S";

            Sys = new BagSysInfo();
            Env = new BagEnvInfo();
        }

        #region Public properties
        [XmlElement("version")]
        public String Version { get; set; }
        [XmlElement("app")]
        public String App { get; set; }
        [XmlElement("sid_file")]
        public String Sid_file { get; set; }
        [XmlElement("creationdate")]
        public String CreationDate { get; set; }
        [XmlElement("node")]
        public String Node { get; set; }
        [XmlElement("uuid")]
        public String Uuid { get; set; }
        [XmlElement("sid")]
        public String Sid { get; set; }
        [XmlElement("libalAlyante")]
        public String LibalAlyante { get; set; }

        [XmlElement("sys")]
        public BagSysInfo Sys { get; set; }

        [XmlElement("env")]
        public BagEnvInfo Env { get; set; }

        #endregion
    }

    public class BagSysInfo {
        public BagSysInfo() {
            // Only System and Node are filled. Release, Version, Machine and Processor stay null
            // and are left out of the XML until a caller sets them.
            System = global::System.Environment.OSVersion.VersionString;
            Node = global::System.Environment.MachineName;
        }
        #region Public properties
        [XmlElement("system")]
        public String System { get; set; }
        [XmlElement("node")]
        public String Node { get; set; }
        [XmlElement("release")]
        public String Release { get; set; }
        [XmlElement("version")]
        public String Version { get; set; }
        [XmlElement("machine")]
        public String Machine { get; set; }
        [XmlElement("processor")]
        public String Processor { get; set; }
        #endregion
    }

    public class BagEnvInfo {
        public BagEnvInfo() {
            SysInt = string.Empty;
            Start = string.Empty;
        }
        #region Public properties
        [XmlElement("SYSINT")]
        public String SysInt { get; set; }
        [XmlElement("start")]
        public String Start { get; set; }


        #endregion
    }

    [XmlRoot(ElementName = "data")]
    public class StatisticMessage {
        #region Constructor

        public StatisticMessage() {
            StatContent = new StatisticalErpData();
        }
        #endregion

        #region Public Properies

        [XmlElement("AL")]
        public StatisticalErpData StatContent { get; set; }
        #endregion
    }
}
