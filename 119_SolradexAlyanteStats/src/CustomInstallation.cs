/*
 * Installation custom block with the server and database names as attributes. Both stay null, and
 * are omitted, until set.
 */
using System;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    [Serializable()]
    public class CustomInstallation : CustomExtension {
        #region Public Properies
        [XmlAttribute()]
        public string SQLServerName { get; set; }
        [XmlAttribute()]
        public string DatabaseName { get; set; }
        #endregion
    }
}
