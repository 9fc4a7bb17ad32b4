/*
 * Provides one shared, lazily created coordinator that QueueManager notifies when it enqueues an
 * operation; the two signal methods only write a debug log entry and start nothing else.
 */
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
    internal class CoordinatorManager
    {
        #region Private Constants and Variables
        private static readonly object Lock = new object();
        private static readonly ILogManager Logger = FrameworkServices.Logger;
        #endregion

        #region Construction and Destruction
        private static CoordinatorManager _current;

        internal static CoordinatorManager Current
        {
            get
            {
                // Double-checked creation: the outer null test skips the lock once the instance
                // exists, and the inner test under Lock stops two racing first callers from each
                // building one.
                if (_current == null)
                {
                    lock (Lock)
                    {
                        if (_current == null)
                        {
                            _current = new CoordinatorManager();
                        }
                    }
                }

                return _current;
            }
        }

        private CoordinatorManager()
        {
        }
        #endregion

        internal void SignalNewEnquedItem()
        {
            if (Logger.IsDebugEnabled()) Logger.Debug("SignalNewEnquedItem");
        }

        internal void SignalWorkCompleted()
        {
            if (Logger.IsDebugEnabled()) Logger.Debug("SignalWorkCompleted");
        }
    }
}
