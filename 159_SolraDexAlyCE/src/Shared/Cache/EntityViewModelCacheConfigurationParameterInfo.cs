/*
 * Singleton cache settings for EntityViewModel; its inherited getters read that target's
 * configuration only on first use.
 */
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Shared.Cache
{
  public class EntityViewModelCacheConfigurationParameterInfo : BaseCacheConfigurationParameterInfo
  {
		private static EntityViewModelCacheConfigurationParameterInfo current;
    private static object lockObk = new object();

    private EntityViewModelCacheConfigurationParameterInfo()
    {
    }

    public override CacheConfigurationTargets Target
    {
      get
      {
        return CacheConfigurationTargets.EntityViewModel;
      }
    }

		public static EntityViewModelCacheConfigurationParameterInfo Current
		{
      get
			{
				if (current == null)
				{
					lock (lockObk)
					{
            if (current == null)
            {
              // Created at most once, so changes made through the setters stay for the life of the
              // process.
              current = new EntityViewModelCacheConfigurationParameterInfo();
            }
					}
				}
				return current;
			}
		}
  }
}
