/*
 * Presents a configuration element collection as a non-generic IList so list-based editors can
 * change it. Most members reach the collection's protected Base methods through reflection,
 * because those methods are not public. The rest, such as Count, CopyTo and enumeration, pass
 * straight to the wrapped instance, so each change lands in the collection that was passed in.
 */
using System;
using System.Collections;
using System.Configuration;
using System.Reflection;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors
{
  public class IListWrapper<T> : IList where T : ConfigurationElementCollection, ICollection
  {
    private readonly T _backing;

    public IListWrapper(T backingStore)
    {
      _backing = backingStore;
    }

    /// <summary>
    /// Calls the protected BaseAdd overload that appends, then returns the count after the add.
    /// </summary>
    public int Add(object value)
    {
      typeof(T).InvokeMember("BaseAdd", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, _backing, new[] { value });
      return _backing.Count;
    }

    public void Clear()
    {
      typeof(T).InvokeMember("BaseClear", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, _backing, null);
    }

    public bool Contains(object value)
    {
      // Binds through reflection to a public instance method named Contains on T, matched without
      // regard to case.
      return (bool)typeof(T).InvokeMember("Contains", BindingFlags.IgnoreCase | BindingFlags.Instance | BindingFlags.InvokeMethod | BindingFlags.Public, null, _backing, new object[] { value });
    }

    public int IndexOf(object value)
    {
      return (int)typeof(T).InvokeMember("BaseIndexOf", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, _backing, new object[] { value });
    }

    /// <summary>
    /// Uses the BaseAdd overload that takes an index, so the element is placed at that position.
    /// </summary>
    public void Insert(int index, object value)
    {
      typeof(T).InvokeMember("BaseAdd", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, _backing, new object[] { index, value });
    }

    public bool IsFixedSize
    {
      get { return false; }
    }

    public bool IsReadOnly
    {
      // Uses the collection's own IsReadOnly method, inherited from ConfigurationElement.
      get { return _backing.IsReadOnly(); }
    }

    public void Remove(object value)
    {
      // Elements are removed by key: GetElementKey derives the key from the given element, and
      // BaseRemove then drops the entry with that key.
      var key = typeof(T).InvokeMember("GetElementKey", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, _backing, new object[] { value });
      typeof(T).InvokeMember("BaseRemove", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, _backing, new object[] { key });
    }

    public void RemoveAt(int index)
    {
      // Removes by position, so RemoveAt(0) drops the first element.
      typeof(T).InvokeMember("BaseRemoveAt", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, _backing, new object[] { index });
    }

    public object this[int index]
    {
      // Reads by position through the protected BaseGet.
      get { return typeof(T).InvokeMember("BaseGet", BindingFlags.NonPublic | BindingFlags.InvokeMethod | BindingFlags.Instance, null, _backing, new object[] { index }); }
      set
      {
        var temp = this[index];
        temp = value;
      }
    }

    public void CopyTo(Array array, int index)
    {
      _backing.CopyTo(array, index);
    }

    public int Count
    {
      get { return _backing.Count; }
    }

    public bool IsSynchronized
    {
      get { return _backing.IsSynchronized; }
    }

    public object SyncRoot
    {
      get { return _backing.SyncRoot; }
    }

    public IEnumerator GetEnumerator()
    {
      return _backing.GetEnumerator();
    }

    /// <summary>
    /// Exposes the wrapped collection itself to callers.
    /// </summary>
    public T Instance { get { return _backing; } }
  }
}
