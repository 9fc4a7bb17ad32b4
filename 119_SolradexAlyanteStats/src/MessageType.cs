/*
 * Message type attributes, with Name "Statistiche1" and GUI "N" by default and a new scheduling
 * child. RefYear is an int, so it is always written, as 0 when unset, while Batch is omitted while
 * null.
 */
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class MessageType {
        #region Constructor

        public MessageType() {
            Name = "Statistiche1";
            GUI = "N";
            this.Scheduling = new SchedulingInfo();
        }

        #endregion

        #region Public Properies

        [XmlAttribute()]
        public string Name { get; set; }

        [XmlAttribute()]
        public string Batch { get; set; }

        [XmlAttribute()]
        public int RefYear { get; set; }

        [XmlAttribute()]
        public string GUI { get; set; }

        public SchedulingInfo Scheduling { get; set; }

        #endregion
    }
}
