/*
 * Custom block holding the configured tenant count as the NumeroLicenziatariConfigurati attribute.
 * It is an int, so it is written even when 0.
 */
using System;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    [Serializable()]
    public class TenantCustomInfo : CustomExtension {
        public TenantCustomInfo(int tenantsCount) {
            TenantsCount = tenantsCount;
        }
        public TenantCustomInfo() : base() {}
        #region Public Properies
        [XmlAttribute("NumeroLicenziatariConfigurati")]
        public int TenantsCount { get; set; }
        #endregion
    }
}
