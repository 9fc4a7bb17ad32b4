/*
 * Builds a typed memory cache configured for one framework target.
 */
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Shared.Cache
{
  public static class CacheFactory
  {
    public static ICache<TValue> Create<TValue>(string name, CacheConfigurationTargets target)
    {
      return new AlyCEMemoryCache<TValue>(name, target);
    }
  }
}
