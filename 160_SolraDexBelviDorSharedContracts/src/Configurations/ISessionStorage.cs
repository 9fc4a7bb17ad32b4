using System.Collections.Generic;

namespace SolraDex.AlyCE.Shared.Contracts.Configurations
{
    /// <summary>
    /// Values kept for the life of a session, by key.
    /// </summary>
    public interface ISessionStorage
    {
        bool ContainsKey(string key);
        object Get(string key);
        void Set(string key, object value);
        bool Add(string key, object value);
        object Remove(string key);
        void RemoveAll();
        ICollection<object> Values { get; }
    }
}
