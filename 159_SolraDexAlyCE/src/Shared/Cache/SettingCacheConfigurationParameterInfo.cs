/*
 * Holds cache settings for the Setting target as one lazily built instance per process.
 */
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Shared.Cache
{
  public class SettingCacheConfigurationParameterInfo : BaseCacheConfigurationParameterInfo
  {
		private static SettingCacheConfigurationParameterInfo current;
    private static object lockObk = new object();

    private SettingCacheConfigurationParameterInfo()
    {
    }

    public override CacheConfigurationTargets Target
    {
      get
      {
        // The base class passes this value to CacheManager.GetCacheConfigurationByTarget to choose
        // which configuration to load.
        return CacheConfigurationTargets.Setting;
      }
    }

		public static SettingCacheConfigurationParameterInfo Current
		{
      get
			{
				if (current == null)
				{
					lock (lockObk)
					{
            if (current == null)
            {
              current = new SettingCacheConfigurationParameterInfo();
            }
					}
				}
				return current;
			}
		}
  }
}
