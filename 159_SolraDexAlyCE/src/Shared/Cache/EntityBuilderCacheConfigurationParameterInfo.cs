/*
 * Single shared instance of the EntityBuilder cache settings; the private constructor leaves
 * Current as the only way to obtain it.
 */
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Shared.Cache
{
  public class EntityBuilderCacheConfigurationParameterInfo : BaseCacheConfigurationParameterInfo
  {
		private static EntityBuilderCacheConfigurationParameterInfo current;
    /// <summary>
    /// Each settings class locks on its own object, so first access to different targets does not
    /// contend.
    /// </summary>
    private static object lockObk = new object();

    private EntityBuilderCacheConfigurationParameterInfo()
    {
    }

    public override CacheConfigurationTargets Target
    {
      get
      {
        return CacheConfigurationTargets.EntityBuilder;
      }
    }

		public static EntityBuilderCacheConfigurationParameterInfo Current
		{
      get
			{
				if (current == null)
				{
					lock (lockObk)
					{
            if (current == null)
            {
              current = new EntityBuilderCacheConfigurationParameterInfo();
            }
					}
				}
				return current;
			}
		}
  }
}
