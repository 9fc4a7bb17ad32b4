/*
 * Lazily created singleton for the Entity target's cache settings, reached through the base class
 * lookup by target.
 */
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Shared.Cache
{
  public class EntityCacheConfigurationParameterInfo : BaseCacheConfigurationParameterInfo
  {
		private static EntityCacheConfigurationParameterInfo current;
    private static object lockObk = new object();

    private EntityCacheConfigurationParameterInfo()
    {
    }

    public override CacheConfigurationTargets Target
    {
      get
      {
        return CacheConfigurationTargets.Entity;
      }
    }

		public static EntityCacheConfigurationParameterInfo Current
		{
      get
			{
				// The unlocked null check lets every read after creation skip the lock.
				if (current == null)
				{
					lock (lockObk)
					{
            if (current == null)
            {
              current = new EntityCacheConfigurationParameterInfo();
            }
					}
				}
				return current;
			}
		}
  }
}
