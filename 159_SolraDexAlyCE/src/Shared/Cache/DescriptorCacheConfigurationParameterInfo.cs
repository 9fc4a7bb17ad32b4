/*
 * Process-wide singleton holding cache settings for the Descriptor target, which the Descriptors
 * alias also resolves to.
 */
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Shared.Cache
{
  public class DescriptorCacheConfigurationParameterInfo : BaseCacheConfigurationParameterInfo
  {
		private static DescriptorCacheConfigurationParameterInfo current;
    private static object lockObk = new object();

    private DescriptorCacheConfigurationParameterInfo()
    {
    }

    public override CacheConfigurationTargets Target
    {
      get
      {
        return CacheConfigurationTargets.Descriptor;
      }
    }

		public static DescriptorCacheConfigurationParameterInfo Current
		{
      get
			{
				if (current == null)
				{
					lock (lockObk)
					{
            // The second null test inside the lock stops two threads that both saw null from each
            // creating an instance.
            if (current == null)
            {
              current = new DescriptorCacheConfigurationParameterInfo();
            }
					}
				}
				return current;
			}
		}
  }
}
