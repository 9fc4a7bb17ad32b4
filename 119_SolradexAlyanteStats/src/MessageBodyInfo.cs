/*
 * Message body holding a customer block, created at once, and an optional Custom element that
 * stays null until assigned.
 */
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class MessageBodyInfo {
        public MessageBodyInfo() {
            Customer = new CustomerInfo();
        }
        public CustomerInfo Customer { get; set; }
        [XmlElement("Custom")]
        public CustomExtension Custom { get; set; }
    }
}
