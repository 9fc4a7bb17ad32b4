/*
 * Holds a single product and a Mode attribute, which the constructor sets to a new ProductInfo and
 * to Reset.
 */
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class ProductsInfo {
        #region Constructor

        public ProductsInfo() {
            Mode = SendMode.Reset;
            Product = new ProductInfo();
        }

        #endregion

        #region Public Properies

        [XmlAttribute()]
        public SendMode Mode { get; set; }

        public ProductInfo Product { get; set; }

        #endregion
    }
}
