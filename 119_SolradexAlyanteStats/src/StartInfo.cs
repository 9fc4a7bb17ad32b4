/*
 * One Start entry of a product. Unlike the other StartId properties, this one is written as an
 * attribute.
 */
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class StartInfo {
        #region Public properties

        [XmlAttribute()]
        public int StartId { get; set; }

        [XmlAttribute()]
        public string StartDescription { get; set; }

        public CustomExtension Custom { get; set; }
        #endregion
    }
}
