/*
 * Lazily creates one T per closed generic type with double-checked locking; the volatile field and
 * the second null check inside the lock stop two threads from each creating an instance.
 */
namespace Solradex.Alyante.Stats.Sender.Log
{
    public class Singleton<T> where T : class, new()
    {
        private static object _syncobj = new object();
        private static volatile T _instance = null;

        public static T Instance
        {
            get
            {
                if (_instance == null)
                {
                    lock (_syncobj)
                    {
                        if (_instance == null)
                            _instance = new T();
                    }
                }
                return _instance;
            }

        }
    }
}
