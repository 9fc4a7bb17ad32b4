/*
 * Typed cache over System.Runtime.Caching.MemoryCache whose memory limits, polling interval and
 * default sliding expiration are read from configuration when it is built. A target string that
 * parses as a CacheConfigurationTargets name takes its settings from the per-target singleton
 * parameter objects; any other string is looked up in CacheManager's model configuration, with the
 * same fallbacks applied here. Every write uses a sliding expiration in seconds, either the
 * default fixed at construction or a per-call value, and null values are never stored, so a null
 * read means the key is absent. Values are cast to TValue on the way out.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using System.Runtime.Caching;
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Shared.Cache
{
  /// <summary>
  /// Wrapper di MemoryCache. 
  /// Si crea del tipo di un oggetto deve contenere e un nome
  /// </summary>
  public class AlyCEMemoryCache<TValue> : MemoryCache, ICache<TValue>, ISimpleCache<TValue>
  {
    /// <summary>
    /// Default sliding expiration for writes without their own; fixed once in the constructor, so
    /// later changes to the configuration objects do not reach an existing cache.
    /// </summary>
    private readonly TimeSpan _slidingExpiration;

    [Obsolete("usare CacheFactory.Create")]
    public AlyCEMemoryCache(string name, CacheConfigurationTargets cacheConfigurationTarget)
      : this(name, cacheConfigurationTarget.ToString())
    {
    }

    [Obsolete("usare CacheFactory.Create")]
    public AlyCEMemoryCache(string name, string cacheConfigurationTarget)
      : base(name, BuildMemoryCacheConfigInfo(cacheConfigurationTarget))
    {
      // The base constructor has already run BuildMemoryCacheConfigInfo with this same test, so
      // limits and expiration come from the same source.
      if (IsFrameworkCacheTarget(cacheConfigurationTarget))
      {
        var cacheFrameworkInfo = GetCacheConfigurationParameterInfoByTarget(cacheConfigurationTarget);

        // Seconds: a configured "1200" becomes 20 minutes; int.Parse throws on text that is not an
        // integer.
        _slidingExpiration = new TimeSpan(0,0,int.Parse(cacheFrameworkInfo.SlidingExpiration));
      }
      else
      {
        // gerarchia gerata dal modello
        var cc = CacheManager.GetCacheConfigurationByTarget(cacheConfigurationTarget);

        // No default is applied in this branch, so the model configuration must hold an integer
        // number of seconds.
        _slidingExpiration = new TimeSpan(0, 0, int.Parse(cc.SlidingExpiration));
      }
    }

    [Obsolete("usare CacheFactory.Create")]
    public AlyCEMemoryCache(string name, int slidingExpiration, int cacheMemoryLimitMegabytes, int physicalMemoryLimitPercentage, string pollingInterval) 
      : base(name, BuildMemoryCacheConfigInfo(cacheMemoryLimitMegabytes, physicalMemoryLimitPercentage, pollingInterval))
    {
      // slidingExpiration is in seconds, e.g. 300 gives five minutes.
      _slidingExpiration = new TimeSpan(0, 0, slidingExpiration);
    }

    public TValue Get(string key)
    {
      // The base Get returns null for an absent key; the cast then yields null for reference types
      // but throws for a value-type TValue, which TryGet avoids.
      return (TValue)this.Get(key, null);
    }

    public bool TryGet(string key, out TValue value)
    {
      value = default(TValue);

      var cachedValue = this.Get(key, null);
      // Null can only mean absent, since the writing methods never store null.
      if (cachedValue == null)
      {
        return false;
      }
      
      value = (TValue)cachedValue;
      return true;
    }

    public void Set(string key, TValue value)
    {
      // MemoryCache rejects null values with an exception, so a null is dropped silently instead
      // and any entry already under the key is left as it was.
      if (value == null)
      {
        return;
      }

      var cip = new CacheItemPolicy { SlidingExpiration = _slidingExpiration };
      // Set overwrites any entry already under the key.
      Set(key, value, cip);
    }

    public bool TrySet(string key, TValue value)
    {
      if (value == null)
      {
        return false;
      }

      var cip = new CacheItemPolicy { SlidingExpiration = _slidingExpiration };
      Set(key, value, cip);
      return true;
    }

    public bool TrySet(string key, TValue value, int slidingExpiration)
    {
      if (value == null)
      {
        return false;
      }

      var cip = new CacheItemPolicy { SlidingExpiration = new TimeSpan(0, 0, slidingExpiration) };
      Set(key, value, cip);
      return true;
    }

    /// <summary>
    /// Add does not replace: MemoryCache returns false when the key is already present, and a null
    /// value also gives false here.
    /// </summary>
    public bool Add(string key, TValue value)
    {
      if (value == null)
      {
        return false;
      }

      var cip = new CacheItemPolicy { SlidingExpiration = _slidingExpiration };
      return Add(key, value, cip);
    }

    public bool Add(string key, TValue value, int slidingExpiration)
    {
      if (value == null)
      {
        return false;
      }

      var cip = new CacheItemPolicy { SlidingExpiration = new TimeSpan(0, 0, slidingExpiration) };
      return Add(key, value, cip);
    }

    /// <summary>
    /// Same as Add, including the false result for an existing key or a null value.
    /// </summary>
    public bool TryAdd(string key, TValue value)
    {
      return this.Add(key, value);
    }

    public bool TryAdd(string key, TValue value, int slidingExpiration)
    {
      if (value == null)
      {
        return false;
      }

      var cip = new CacheItemPolicy { SlidingExpiration = new TimeSpan(0, 0, slidingExpiration) };
      return Add(key, value, cip);
    }

    public TValue Remove(string key)
    {
      // Returns the removed value, or null cast to TValue when the key was absent, with the same
      // value-type behaviour as Get.
      return (TValue) Remove(key, (string) null);
    }

    public void RemoveAll()
    {
      // Keys are copied out first so that entries are removed only after enumeration has finished.
      var keys = new List<string>();
      var keyEnumerator = (System.Collections.IDictionaryEnumerator)this.GetEnumerator();
      while (keyEnumerator.MoveNext())
      {
        keys.Add(keyEnumerator.Key.ToString());
      }

      foreach (var k in keys)
      {
        Remove(k);
      }
    }

    /// <summary>
    /// Returns false when nothing was removed; the removed value comes back through value.
    /// </summary>
    public bool TryRemove(string key, out TValue value)
    {
      value = default(TValue);

      var cachedValue = Remove(key, null);
      if (cachedValue == null)
      {
        return false;
      }

      value = (TValue)cachedValue;
      return true;
    }


    /// <summary>
    /// Builds a new list on each read; the cast assumes every entry was written as TValue, which
    /// the inherited object-typed MemoryCache methods do not enforce.
    /// </summary>
    public ICollection<TValue> Values
    {
      get
      {
        var result = new List<TValue>();
        var keyEnumerator = (System.Collections.IDictionaryEnumerator)this.GetEnumerator();
        while (keyEnumerator.MoveNext())
        {
          result.Add((TValue)keyEnumerator.Value);
        }

        return result;
      }
    }

    public bool ContainsKey(string key)
    {
      return this.Contains(key);
    }


    /// <summary>
    /// Enum.Parse ignores case and also takes numeric strings, so "entity", "Descriptors" and "2"
    /// all count as framework targets; null or unknown names throw and map to false.
    /// </summary>
    private static bool IsFrameworkCacheTarget(string cacheConfigurationTarget)
    {
      try
      {
        var x = (CacheConfigurationTargets)Enum.Parse(typeof(CacheConfigurationTargets), cacheConfigurationTarget, true);
        return true;
      }
      catch
      {
        return false;
      }
    }

    private static NameValueCollection BuildMemoryCacheConfigInfo(string cacheConfigurationTarget)
    {
      var configuration = new NameValueCollection();

      if (IsFrameworkCacheTarget(cacheConfigurationTarget))
      {
        var cacheFrameworkInfo = GetCacheConfigurationParameterInfoByTarget(cacheConfigurationTarget);

        // The parameter object's getters already replace empty settings with defaults, so this
        // branch needs no checks.
        configuration.Add("cacheMemoryLimitMegabytes", cacheFrameworkInfo.CacheMemoryLimitMegabytes);
        configuration.Add("physicalMemoryLimitPercentage", cacheFrameworkInfo.PhysicalMemoryLimitPercentage);
        configuration.Add("pollingInterval", cacheFrameworkInfo.PollingInterval);
      }
      else
      {
        // gerarchia gerata dal modello
        var cc = CacheManager.GetCacheConfigurationByTarget(cacheConfigurationTarget);
        // Empty settings fall back as in BaseCacheConfigurationParameterInfo: 0 for both memory
        // limits and two minutes for polling.
        if (!String.IsNullOrEmpty(cc.CacheMemoryLimitMegabytes))
        {
          configuration.Add("cacheMemoryLimitMegabytes", cc.CacheMemoryLimitMegabytes);
        }
        else
        {
          configuration.Add("cacheMemoryLimitMegabytes", "0");
        }

        if (!String.IsNullOrEmpty(cc.PhysicalMemoryLimitPercentage))
        {
          configuration.Add("physicalMemoryLimitPercentage", cc.PhysicalMemoryLimitPercentage);
        }
        else
        {
          configuration.Add("physicalMemoryLimitPercentage", "0");
        }

        if (!String.IsNullOrEmpty(cc.PollingInterval))
        {
          configuration.Add("pollingInterval", cc.PollingInterval);
        }
        else
        {
          configuration.Add("pollingInterval", "00:02:00");
        }
      }

      return configuration;
    }

    /// <summary>
    /// Used by the explicit-values constructor; the numbers go to MemoryCache unchanged.
    /// </summary>
    private static NameValueCollection BuildMemoryCacheConfigInfo(int cacheMemoryLimitMegabytes, int physicalMemoryLimitPercentage, string pollingInterval)
    {
      return new NameValueCollection()
      {
        { "cacheMemoryLimitMegabytes", cacheMemoryLimitMegabytes.ToString() }, 
        { "physicalMemoryLimitPercentage", physicalMemoryLimitPercentage.ToString() }, 
        { "pollingInterval", pollingInterval }
      };
    }

    /// <summary>
    /// Called only after IsFrameworkCacheTarget succeeded for the same string, so this parse does
    /// not throw.
    /// </summary>
    private static BaseCacheConfigurationParameterInfo GetCacheConfigurationParameterInfoByTarget(string cacheConfigurationTarget)
    {
      return BaseCacheConfigurationParameterInfo.GetCacheConfigurationParameterInfoByTarget((CacheConfigurationTargets)Enum.Parse(typeof(CacheConfigurationTargets), cacheConfigurationTarget, true));
    }
  }
}
