/*
 * Per-target cache settings, read lazily from CacheManager and kept as strings, with fallbacks
 * when configuration leaves them empty: 1200 seconds of sliding expiration, 0 for both memory
 * limits and 00:02:00 for polling. Subclasses supply only the Target. The static lookup maps a
 * target to its singleton, so values set through SetParameterValues or the setters are shared by
 * every cache built afterwards for that target.
 */
using System;
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Shared.Cache
{
  public abstract class BaseCacheConfigurationParameterInfo
  {
    /// <summary>
    /// Loaded on first use of any setting getter and reused after that.
    /// </summary>
    private CacheConfigElement cacheConfiguration;
    private string slidingExpiration;
    private string cacheMemoryLimitMegabytes;
    private string physicalMemoryLimitPercentage;
    private string pollingInterval;

    public abstract CacheConfigurationTargets Target { get; }

    public CacheConfigElement CacheConfiguration
    {
      get
      {
        if (cacheConfiguration == null)
        {
          cacheConfiguration = CacheManager.GetCacheConfigurationByTarget(Target);
        }

        return cacheConfiguration;
      }
    }

    public virtual string SlidingExpiration
    {
      get
      {
        // A null field means not resolved yet; an empty string assigned through the setter is
        // returned as is, since only null triggers the lookup and default.
        if (slidingExpiration != null)
        {
          return slidingExpiration;
        }

        var value = CacheConfiguration.SlidingExpiration;
        if (!String.IsNullOrEmpty(value))
        {
          slidingExpiration = value;
        }
        else
        {
          // Seconds; AlyCEMemoryCache turns 1200 into a 20-minute sliding expiration.
          slidingExpiration = "1200";
        }

        return slidingExpiration;
      }
      set
      {
        slidingExpiration = value;
      }
    }

    public virtual string CacheMemoryLimitMegabytes
    {
      get
      {
        if (cacheMemoryLimitMegabytes != null)
        {
          return cacheMemoryLimitMegabytes;
        }

        var value = CacheConfiguration.CacheMemoryLimitMegabytes;
        if (!String.IsNullOrEmpty(value))
        {
          cacheMemoryLimitMegabytes = value;
        }
        else
        {
          // A value of 0 asks MemoryCache to choose the limit itself.
          cacheMemoryLimitMegabytes = "0";
        }

        return cacheMemoryLimitMegabytes;
      }
      set
      {
        cacheMemoryLimitMegabytes = value;
      }
    }

    public virtual string PhysicalMemoryLimitPercentage
    {
      get
      {
        if (physicalMemoryLimitPercentage != null)
        {
          return physicalMemoryLimitPercentage;
        }

        var value = CacheConfiguration.PhysicalMemoryLimitPercentage;
        if (!String.IsNullOrEmpty(value))
        {
          physicalMemoryLimitPercentage = value;
        }
        else
        {
          physicalMemoryLimitPercentage = "0";
        }

        return physicalMemoryLimitPercentage;
      }
      set
      {        
        physicalMemoryLimitPercentage = value;
      }
    }

    public virtual string PollingInterval 
    {
      get
      {
        if (pollingInterval != null)
        {
          return pollingInterval;
        }

        var value = CacheConfiguration.PollingInterval;
        if (!String.IsNullOrEmpty(value))
        {
          pollingInterval = value;
        }
        else
        {
          pollingInterval = "00:02:00";
        }

        return pollingInterval;
      }
      set
      {
        pollingInterval = value;
      }
    }

    /// <summary>
    /// Descriptors shares value 1 with Descriptor and so lands in the first case; a value matching
    /// no case returns null.
    /// </summary>
    public static BaseCacheConfigurationParameterInfo GetCacheConfigurationParameterInfoByTarget(CacheConfigurationTargets cacheConfigurationTarget)
    {
      BaseCacheConfigurationParameterInfo result = null;

      switch (cacheConfigurationTarget)
      {
        case CacheConfigurationTargets.Descriptor:
          result = DescriptorCacheConfigurationParameterInfo.Current;
          break;

        case CacheConfigurationTargets.Entity:
          result = EntityCacheConfigurationParameterInfo.Current;
          break;

        case CacheConfigurationTargets.EntityViewModel:
          result = EntityViewModelCacheConfigurationParameterInfo.Current;
          break;

        case CacheConfigurationTargets.EntityBuilder:
          result = EntityBuilderCacheConfigurationParameterInfo.Current;
          break;

        case CacheConfigurationTargets.Setting :
          result = SettingCacheConfigurationParameterInfo.Current;
          break;

        case CacheConfigurationTargets.Client:
          result = ClientCacheConfigurationParameterInfo.Current;
          break;
      }

      return result;
    }

    /// <summary>
    /// Overwrites all four settings at once; a null argument clears that setting so its next read
    /// goes back to configuration.
    /// </summary>
    public void SetParameterValues(string slidingExpiration, string cacheMemoryLimitMegabytes, string physicalMemoryLimitPercentage, string pollingInterval)
    {
      this.SlidingExpiration = slidingExpiration;
      this.CacheMemoryLimitMegabytes = cacheMemoryLimitMegabytes;
      this.PhysicalMemoryLimitPercentage = physicalMemoryLimitPercentage;
      this.PollingInterval = pollingInterval;
    }

  }
}
