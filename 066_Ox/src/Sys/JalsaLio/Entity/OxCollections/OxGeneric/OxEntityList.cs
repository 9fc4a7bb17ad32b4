// Written from the callers in this part (the original file is missing): the base of the entities
// that are a list of entities.
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric
{
    /// <summary>A list of entities; disposing it disposes the entities it holds.</summary>
    [Serializable]
    public class OxEntityList<T> : List<T>, IEntity, IDisposable where T : IEntity
    {
        public OxEntityList()
        {
        }

        public OxEntityList(IEnumerable<T> collection)
            : base(collection)
        {
        }

        public OxEntityList(int capacity)
            : base(capacity)
        {
        }

        /// <summary>The entities as an array; setting it replaces the content of the list.</summary>
        [XmlIgnore]
        protected T[] GetSetEntitiesArray
        {
            get { return ToArray(); }
            set
            {
                Clear();
                if (value != null)
                    AddRange(value);
            }
        }

        public void Dispose()
        {
            foreach (T entity in this)
            {
                IDisposable disposable = entity as IDisposable;
                if (disposable != null)
                    disposable.Dispose();
            }
            Clear();
        }
    }
}
