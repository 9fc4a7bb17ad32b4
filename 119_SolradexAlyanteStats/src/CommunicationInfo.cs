/*
 * Holds the attributes of one communication envelope and its list of messages. Each instance gets
 * its own cId GUID and starts with Direction "In", CryptOut "N" and an empty Messages list.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class CommunicationInfo {
        #region Constructor

        public CommunicationInfo() {
            Direction = "In";
            CId = Guid.NewGuid().ToString();
            CryptOut = "N";
            Messages = new List<Message>();
        }

        #endregion

        #region Public Properies

        [XmlAttribute()]
        public string Direction { get; set; }

        [XmlAttribute("cId")]
        public string CId { get; set; }

        [XmlAttribute()]
        public string CryptOut { get; set; }

        /// <summary>
        /// Has no XmlElement, so the list is written inside a Messages wrapper with one Message
        /// element per entry.
        /// </summary>
        public List<Message> Messages { get; set; }

        #endregion
    }
}
