/*
 * Extends the string-keyed simple cache with Try-style get, set, add and remove methods that
 * return success flags, some taking an integer sliding expiration.
 */
namespace SolraDex.AlyCE.Shared.Cache
{
    public interface ICache<T> : ISimpleCache<T>
    {
        bool TryGet(string key, out T value);
        bool TrySet(string key, T value);

        bool TrySet(string key, T value, int slidingExpiration);

        bool Add(string key, T value, int slidingExpiration);

        bool TryAdd(string key, T value);

        bool TryAdd(string key, T value, int slidingExpiration);

        bool TryRemove(string key, out T value);  
    }
}
