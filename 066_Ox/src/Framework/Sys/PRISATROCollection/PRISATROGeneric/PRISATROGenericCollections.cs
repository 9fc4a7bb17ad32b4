// Written from the callers in this part (the original file is missing): the lists and the
// search predicates of the framework.
using System;
using System.Collections.Generic;

namespace Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric
{
    public interface IITCList<T> : IList<T>, IDisposable
    {
        T[] ToArray();
        void AddRange(IEnumerable<T> collection);
        bool Contains(object value);
        T Find(object key);
        T[] Extract();
        bool Extract(T item);
        bool RemoveAndNull(ref T item);
        void Clear(bool disposeAll);
    }

    /// <summary>A list whose items may also be found by any value they count as equal to.</summary>
    [Serializable]
    public class PRISATROList<T> : List<T>, IITCList<T>
    {
        public PRISATROList()
        {
        }

        public PRISATROList(int capacity)
            : base(capacity)
        {
        }

        public PRISATROList(IEnumerable<T> collection)
            : base(collection ?? new T[0])
        {
        }

        /// <summary>Whether an item equals the value (by the item's own Equals).</summary>
        public bool Contains(object value)
        {
            foreach (T item in this)
            {
                if (item != null && item.Equals(value))
                    return true;
            }
            return false;
        }

        /// <summary>The first item equal to the key (by the item's own Equals).</summary>
        public T Find(object key)
        {
            foreach (T item in this)
            {
                if (item != null && item.Equals(key))
                    return item;
            }
            return default(T);
        }

        /// <summary>The first item the predicate accepts.</summary>
        public T Find<V>(PRISATROAbstractPredicate<T, V> predicate)
        {
            foreach (T item in this)
            {
                if (predicate.Match(item))
                    return item;
            }
            return default(T);
        }

        /// <summary>Removes all the items without releasing them, and returns them.</summary>
        public T[] Extract()
        {
            T[] items = ToArray();
            Clear();
            return items;
        }

        /// <summary>Removes the item without releasing it.</summary>
        public bool Extract(T item)
        {
            return Remove(item);
        }

        /// <summary>Removes the item and sets the reference to null.</summary>
        public bool RemoveAndNull(ref T item)
        {
            bool removed = Remove(item);
            item = default(T);
            return removed;
        }

        /// <summary>Removes the items, releasing them when disposeAll is true.</summary>
        public void Clear(bool disposeAll)
        {
            if (disposeAll)
            {
                foreach (T item in this)
                {
                    IDisposable disposable = item as IDisposable;
                    if (disposable != null)
                        disposable.Dispose();
                }
            }
            Clear();
        }

        public void Dispose()
        {
            Clear(false);
        }
    }

    /// <summary>
    /// A list of TClass items that is also seen as a list of TInterface (the *IT members).
    /// </summary>
    [Serializable]
    public class PRISATROInterfaceList<TClass, TInterface> : PRISATROList<TClass>
        where TClass : TInterface
    {
        public PRISATROInterfaceList()
        {
        }

        public PRISATROInterfaceList(int capacity)
            : base(capacity)
        {
        }

        /// <summary>The items, which must be TClass instances.</summary>
        public PRISATROInterfaceList(IEnumerable<TInterface> collection)
        {
            AddRangeIT(collection);
        }

        /// <summary>Adds the item, which must be a TClass instance.</summary>
        public void Add(TInterface item)
        {
            base.Add((TClass)item);
        }

        public bool IsEmpty
        {
            get { return Count == 0; }
        }

        public void AddRangeIT(IEnumerable<TInterface> collection)
        {
            if (collection == null)
                return;
            foreach (TInterface item in collection)
                Add((TClass)item);
        }

        public TInterface[] ToArrayIT()
        {
            TInterface[] array = new TInterface[Count];
            for (int i = 0; i < Count; i++)
                array[i] = this[i];
            return array;
        }

        public bool ExtractIT(TInterface item)
        {
            return item is TClass && Remove((TClass)item);
        }

        /// <summary>Removes all the items without releasing them, and returns them.</summary>
        public TInterface[] ExtractIT()
        {
            TInterface[] items = ToArrayIT();
            Clear();
            return items;
        }
    }

    /// <summary>
    /// Finds the items that match a value. The value is fixed once given, unless LockValue says
    /// otherwise.
    /// </summary>
    public abstract class PRISATROAbstractPredicate<T, V> : IDisposable
    {
        private V value;
        private IEnumerable<T> items;

        protected PRISATROAbstractPredicate(IEnumerable<T> items)
            : this(default(V), items)
        {
        }

        protected PRISATROAbstractPredicate(V value, IEnumerable<T> items)
        {
            this.value = value;
            this.items = items;
        }

        protected virtual bool LockValue
        {
            get { return true; }
        }

        public V Value
        {
            get { return value; }
            set
            {
                if (LockValue)
                    throw new PRISATROReadOnlyCollectionException("Value is locked");
                this.value = value;
            }
        }

        protected abstract bool FctPredicate(T val);

        /// <summary>Whether the predicate accepts the item.</summary>
        public bool Match(T item)
        {
            return FctPredicate(item);
        }

        public T Find()
        {
            foreach (T item in items)
            {
                if (FctPredicate(item))
                    return item;
            }
            return default(T);
        }

        public T[] FindAll()
        {
            List<T> found = new List<T>();
            foreach (T item in items)
            {
                if (FctPredicate(item))
                    found.Add(item);
            }
            return found.ToArray();
        }

        public bool Exists()
        {
            foreach (T item in items)
            {
                if (FctPredicate(item))
                    return true;
            }
            return false;
        }

        public void Dispose()
        {
            items = null;
        }
    }

    /// <summary>Finds the items that match a given predicate.</summary>
    [Serializable]
    public abstract class PRISATROAbstractPredicateDelegate<T, V> : PRISATROAbstractPredicate<T, Predicate<T>>
    {
        protected PRISATROAbstractPredicateDelegate(IEnumerable<T> values, Predicate<T> fctPredicate)
            : base(fctPredicate, values)
        {
            if (fctPredicate == null)
                throw new PRISATROArgNullException("fctPredicate");
        }

        protected override bool FctPredicate(T val)
        {
            return Value(val);
        }
    }

    /// <summary>Lists used by several threads: every call takes the given lock.</summary>
    public static class PRISATROSyncListHelper
    {
        public static IITCList<T> SyncPRISATROList<T>(IITCList<T> list)
        {
            return SyncPRISATROList(new object(), list);
        }

        public static IITCList<T> SyncPRISATROList<T>(object syncRoot, IITCList<T> list)
        {
            if (list == null)
                throw new PRISATROArgNullException("list");
            return new SyncList<T>(syncRoot ?? new object(), list);
        }

        [Serializable]
        private sealed class SyncList<T> : IITCList<T>
        {
            private readonly object syncRoot;
            private readonly IITCList<T> list;

            public SyncList(object syncRoot, IITCList<T> list)
            {
                this.syncRoot = syncRoot;
                this.list = list;
            }

            public T this[int index]
            {
                get { lock (syncRoot) return list[index]; }
                set { lock (syncRoot) list[index] = value; }
            }

            public int Count { get { lock (syncRoot) return list.Count; } }
            public bool IsReadOnly { get { return list.IsReadOnly; } }
            public void Add(T item) { lock (syncRoot) list.Add(item); }
            public void Clear() { lock (syncRoot) list.Clear(); }
            public bool Contains(T item) { lock (syncRoot) return list.Contains(item); }
            public void CopyTo(T[] array, int arrayIndex) { lock (syncRoot) list.CopyTo(array, arrayIndex); }
            public int IndexOf(T item) { lock (syncRoot) return list.IndexOf(item); }
            public void Insert(int index, T item) { lock (syncRoot) list.Insert(index, item); }
            public bool Remove(T item) { lock (syncRoot) return list.Remove(item); }
            public void RemoveAt(int index) { lock (syncRoot) list.RemoveAt(index); }
            public T[] ToArray() { lock (syncRoot) return list.ToArray(); }
            public void AddRange(IEnumerable<T> collection) { lock (syncRoot) list.AddRange(collection); }
            public bool Contains(object value) { lock (syncRoot) return list.Contains(value); }
            public T Find(object key) { lock (syncRoot) return list.Find(key); }
            public T[] Extract() { lock (syncRoot) return list.Extract(); }
            public bool Extract(T item) { lock (syncRoot) return list.Extract(item); }
            public bool RemoveAndNull(ref T item) { lock (syncRoot) return list.RemoveAndNull(ref item); }
            public void Clear(bool disposeAll) { lock (syncRoot) list.Clear(disposeAll); }
            public void Dispose() { lock (syncRoot) list.Dispose(); }

            /// <summary>Enumerates a copy, so the list may change meanwhile.</summary>
            public IEnumerator<T> GetEnumerator()
            {
                return ((IEnumerable<T>)ToArray()).GetEnumerator();
            }

            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                return GetEnumerator();
            }
        }
    }
}
