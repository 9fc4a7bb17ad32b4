/*
 * Groups the per-company counters, written as a Companies child, with the generic counters,
 * written as repeated Generic elements. The constructor creates both so callers can add to them at
 * once.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

using Solradex.Alyante.Stats.Fwk;

namespace Solradex.Alyante.Stats
{
    public class CountersInfo : SerializableList<GenericCounter>
    {
        #region Constructor

        public CountersInfo()
        {
            Companies = new CompaniesInfo();
            Items = new List<GenericCounter>();

        }
        #endregion

        #region Public Properies

        public CompaniesInfo Companies { get; set; }

        [XmlElement("Generic")]
        public override List<GenericCounter> Items
        {
            get;
            set;
        }

        #endregion
    }
}
