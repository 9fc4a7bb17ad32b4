using System.Collections;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// List of elements of a query descriptor. Each added element is first turned by
    /// InternalCreateElement into the element that is stored, so that it refers to the
    /// descriptor's own nodes.
    /// </summary>
    public abstract class QueryDescriptorBaseElementList<T> : IEnumerable<T>
        where T : class, IQueryDescriptorNodeElement
    {
        private readonly List<T> _items = new List<T>();

        protected QueryDescriptorBaseElementList(QueryDescriptor parent)
        {
            Parent = parent;
        }

        protected QueryDescriptor Parent { get; private set; }

        public int Count
        {
            get { return _items.Count; }
        }

        protected abstract T InternalCreateElement(T item);

        public void Add(T item)
        {
            _items.Add(InternalCreateElement(item));
        }

        public void Clear()
        {
            _items.Clear();
        }

        public virtual bool Remove(T item)
        {
            return _items.Remove(item);
        }

        public IEnumerator<T> GetEnumerator()
        {
            return _items.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
