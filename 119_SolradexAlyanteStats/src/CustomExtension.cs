/*
 * Empty base for custom blocks. XmlInclude lets properties typed as CustomExtension carry the
 * three listed subclasses, which are written with xsi:type.
 */
using System.Xml.Serialization;

using Solradex.Alyante.Stats.Fwk;

namespace Solradex.Alyante.Stats {
    [XmlInclude(typeof(TenantCustomInfo))]
    [XmlInclude(typeof(EProgramCustom))]
    [XmlInclude(typeof(CustomEnableFeatures))]
    public class CustomExtension {
        public CustomExtension() { }
    }
}
