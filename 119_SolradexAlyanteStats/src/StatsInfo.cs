/*
 * Statistics of a product. The counters are created on construction, while the usage and custom
 * blocks stay null and are omitted until assigned.
 */
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class StatsInfo {
        #region Constructor

        public StatsInfo() {
            Counters = new CountersInfo();
        }
        #endregion

        #region Public Properies

        public CountersInfo Counters { get; set; }

        public UsageInfo Usage { get; set; }

        public CustomExtension Custom { get; set; }
        #endregion
    } 
}
