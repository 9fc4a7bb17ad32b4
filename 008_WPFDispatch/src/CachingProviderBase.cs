using System;
using System.Runtime.Caching;

namespace WPF_Dispatch
{
    public interface IGlobalCachingProvider
    {
        void AddItem(string key, object value, long scadenza);
        object GetItem(string key);
    }

    /// <summary>A named in-memory cache; each item lives scadenza ticks (a negative value: until removed).</summary>
    public abstract class CachingProviderBase
    {
        private readonly MemoryCache _cache;

        protected CachingProviderBase()
        {
            _cache = new MemoryCache(GetType().Name);
        }

        protected virtual void AddItem(string key, object value, long scadenza)
        {
            var policy = new CacheItemPolicy();
            if (scadenza >= 0) policy.AbsoluteExpiration = DateTimeOffset.Now.AddTicks(scadenza);
            _cache.Set(key, value, policy);
        }

        protected virtual object GetItem(string key, bool remove)
        {
            if (key == null) return null;
            return remove ? _cache.Remove(key) : _cache.Get(key);
        }
    }
}
