using System.Collections.Generic;

namespace SolraDex.AlyCE.Shared.Cache
{
    /// <summary>
    /// Minimal keyed cache with string keys; ICache builds the Try and expiry variants on top of
    /// it.
    /// </summary>
    public interface ISimpleCache<T>
    {
        bool ContainsKey(string key);

        /// <summary>
        /// Behaviour on a missing key is not fixed by this contract; use ContainsKey or
        /// ICache.TryGet to avoid relying on it.
        /// </summary>
        T Get(string key);

        void Set(string key, T value);

        // Consente solo di inserire eventuali nuovi valori, cioè non cambia nulla per quelli che sono già impostati
        bool Add(string key, T value);

        T Remove(string key);
        void RemoveAll();

        /// <summary>
        /// Exposes only the values, not the keys.
        /// </summary>
        ICollection<T> Values { get; }     
    }
}
