/*
 * Base for list wrappers: the constructor puts an empty list into the abstract Items, which XML
 * serialization skips.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats.Fwk
{
    public abstract class SerializableList<T>
    {
        [XmlIgnore]
        public abstract List<T> Items { get; set; }

        public SerializableList()
        {
            Items = new List<T>();
        }
    }
}
