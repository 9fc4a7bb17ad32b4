/*
 * Sender of a message, with its installation and system blocks created at once. SenderType is not
 * set here, so it keeps its enum's default value, which is written as the Type attribute.
 */
using System;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class SenderInfo {
        #region Constructor 

        public SenderInfo() {
            Installation = new InstallationInfo();
            System = new SystemInfo();
        }

        #endregion

        #region Public Properies

        [XmlAttribute("Type")]
        public SenderType SenderType { get; set; }

        public InstallationInfo Installation { get; set; }

        public SystemInfo System { get; set; }

        #endregion
    }
}
