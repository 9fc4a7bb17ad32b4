/*
 * Lazily creates one shared instance of T per closed generic type using double-checked locking.
 * The volatile field is read without a lock, and only while it is null does the lock guard the
 * second check and the creation, so concurrent first calls still build a single instance.
 */
using System;

namespace SolraDex.Alyante.TSIDclient
{
    public class Singleton<T> where T : class, new()
    {
        private static volatile T _instance;
        private static readonly object _syncobj = new object();

        public static T Instance //accesso alle proprietà dell'oggetto
        {
            get
            {
                if (_instance == null)
                {
                    lock (_syncobj)
                    {
                        if (_instance == null)
                        {
                            _instance = Activator.CreateInstance<T>(); 
                        }
                    }
                }
                return _instance;
            }
      }
    }
}
