/*
 * Installation data under a sender. cId starts as an empty string, so the attribute is written but
 * empty. The products and custom blocks are created ready to fill.
 */
using System;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class InstallationInfo {
        #region Constructor
        public InstallationInfo() {
            CId = String.Empty;
            Products = new ProductsInfo();
            Custom = new CustomInstallation();
        }

        #endregion

        #region Public Properies

        [XmlAttribute("cId")]
        public string CId { get; set; }

        public ProductsInfo Products { get; set; }

        public CustomInstallation Custom { get; set; }

        #endregion
    }
}
