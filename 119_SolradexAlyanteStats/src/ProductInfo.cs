/*
 * One product: its name, release, build, mode and cId as attributes, the Start entries as repeated
 * Start elements, then its statistics and custom block. Build starts as "?" and Mode as Reset.
 * Name, Release, CID and Custom stay null and are omitted until set.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

using Solradex.Alyante.Stats.Fwk;


namespace Solradex.Alyante.Stats {
    public class ProductInfo : SerializableList<StartInfo> {
        #region Constructor

        public ProductInfo() {
            Mode = SendMode.Reset;
            Stats = new StatsInfo();

            Items = new List<StartInfo>();
            Build = "?";
        }

        #endregion

        #region Public Properies

        [XmlAttribute()]
        public string Name { get; set; }

        [XmlAttribute()]
        public string Release { get; set; }

        [XmlAttribute()]
        public string Build { get; set; }

        [XmlAttribute()]
        public SendMode Mode { get; set; }

        [XmlAttribute("cId")]
        public string CID { get; set; }

        [XmlElement("Start")]
        public override List<StartInfo> Items
        {
            get;
            set;
        }

        public StatsInfo Stats { get; set; }

        public ProductCustomInfo Custom { get; set; }

        #endregion
    }
}
