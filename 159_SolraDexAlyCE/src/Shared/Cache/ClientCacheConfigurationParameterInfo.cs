using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Shared.Cache
{
  /// <summary>
  /// Settings for the Client caches, held as one instance for the whole process.
  /// </summary>
  public class ClientCacheConfigurationParameterInfo : BaseCacheConfigurationParameterInfo
  {
		private static ClientCacheConfigurationParameterInfo current;
    private static object lockObk = new object();

    private ClientCacheConfigurationParameterInfo()
    {
    }

    public override CacheConfigurationTargets Target
    {
      get
      {
        return CacheConfigurationTargets.Client;
      }
    }

		public static ClientCacheConfigurationParameterInfo Current
		{
      get
			{
				// The outer test avoids locking once the instance exists. The inner test stops two
				// threads from each creating one.
				if (current == null)
				{
					lock (lockObk)
					{
            if (current == null)
            {
              current = new ClientCacheConfigurationParameterInfo();
            }
					}
				}
				return current;
			}
		}
  }
}
