/*
 * One message in a communication. Id and Order default to "1", cId gets a new hyphenated GUID, and
 * type, sender and body are created at once. RefId and RefcId stay null and are omitted until set,
 * and MType is written as a Type element.
 */
using System;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class Message {
        #region Constructor

        public Message() {
            Id = "1";
            Order = "1";
            CId = Guid.NewGuid().ToString();
            MType = new MessageType();
            Sender = new SenderInfo();
            Body = new MessageBodyInfo();
        }

        #endregion

        #region Public Properies

        [XmlAttribute()]
        public string Id { get; set; }

        [XmlAttribute()]
        public string Order { get; set; }

        [XmlAttribute("cId")]
        public string CId { get; set; }

        [XmlAttribute()]
        public string RefId { get; set; }

        [XmlAttribute()]
        public string RefcId { get; set; }

        [XmlElement("Type")]
        public MessageType MType { get; set; }

        public SenderInfo Sender { get; set; }
        public MessageBodyInfo Body { get; set; }

        #endregion
    }
}
