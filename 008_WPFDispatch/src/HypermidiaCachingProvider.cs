/*
 * Wraps the base caching provider as a single process-wide instance that logs every add and get;
 * Globallog must be assigned first, since each call logs through it.
 */
using System;

namespace WPF_Dispatch
{
    /// <summary>
    /// Provider in cache specializzato
    /// </summary>
    public class HypermidiaCachingProvider : CachingProviderBase, IGlobalCachingProvider
    {
        #region Constructors (1) 

        protected HypermidiaCachingProvider()
            : base()
        {
        }

        #endregion Constructors 

        #region Properties (1) 
        /// <summary>
        /// Istanza del manager, singleton
        /// </summary>
        public static HypermidiaCachingProvider Instance
        {
            // The instance is created once, the first time Instance is read, when the runtime
            // initializes Nested's static field.
            get { return Nested.instance; }
        }
        #endregion Properties 

        #region Methods (3) 

        /// <summary>
        /// The default expiry is ten minutes expressed in ticks: TimeSpan.TicksPerMinute × 10 =
        /// 6,000,000,000.
        /// </summary>
        public virtual void AddItem(string key, object value, long scadenza = TimeSpan.TicksPerMinute * 10)
        {
            CGlobalLog.Globallog.Log(NLog.LogLevel.Info, string.Format("HYPERMIDIA ADD IN CACHE: {0} file: {1}", key, value));
            base.AddItem(key, value, scadenza);
        }

        public virtual object GetItem(string key)
        {
            // This overload never removes the item and, unlike the two-argument overload, also
            // logs the returned object.
            object oret = base.GetItem(key, false);
            CGlobalLog.Globallog.Log(NLog.LogLevel.Info, string.Format("HYPERMIDIA GET FROM CACHE: {0} remove:{1} obj:{2}", key, false, oret));
            return oret;
        }

        public virtual object GetItem(string key, bool remove)
        {
            CGlobalLog.Globallog.Log(NLog.LogLevel.Info, string.Format("HYPERMIDIA GET FROM CACHE: {0} remove:{1}", key, remove));
            return base.GetItem(key, remove);
        }
        #endregion Methods 

        #region Nested Classes (1) 

        private class Nested
        {
            #region Properties (1) 

            static internal readonly HypermidiaCachingProvider instance = new HypermidiaCachingProvider();

            #endregion Properties 

        }

        #endregion Nested Classes 
    }
}
