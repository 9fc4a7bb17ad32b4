namespace SolraDex.AlyCE.Biz
{
    /// <summary>
    /// Used to define an API to optimize cache refresh after readings
    /// </summary>
    public interface IBizReaderWithCache
    {
        /// <summary>
        /// Reads a single instance: cache will be refreshed after read.
        /// </summary>
        void StartRead();

        /// <summary>
        /// Ends the read of an instance: writes in cache cannot be deferred.
        /// </summary>
        void EndRead();
    }
}
