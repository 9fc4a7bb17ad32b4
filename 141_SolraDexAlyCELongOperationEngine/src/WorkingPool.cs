/*
 * Abstract fixed-size pool of Worker objects. A subclass supplies CreateWorker, Initialize fills
 * the pool with PoolLength workers, and callers then check HasFreeSlot or claim a worker through
 * FindAndReserveFirstFreeSlot. Every access to the shared list goes through one lock object, so no
 * other pool call can run between finding an available worker and reserving it. Dispose runs its
 * cleanup once.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LogManager = SolraDex.AlyCE.Shared.Diagnostics.ILogManager;
using FrameworkServices = SolraDex.AlyCE.Services.FrameworkServices;

namespace SolraDex.AlyCE.LongOperationEngine
{
    public abstract class WorkingPool : IDisposable
    {
        private readonly object _lockObject = new object();
        private readonly List<Worker> _currentPool;

        private static readonly LogManager Logger = FrameworkServices.Logger;
        private bool _disposed;

        protected abstract Worker CreateWorker();

        public int PoolLength { get; private set; }

        protected WorkingPool(int poolLength)
        {
            PoolLength = poolLength;
            // Only sets capacity; the list stays empty until Initialize runs, so HasFreeSlot
            // returns false before then.
            _currentPool = new List<Worker>(poolLength);
        }

        internal void Initialize()
        {
            lock (_lockObject)
            {
                // Calling Initialize twice adds another PoolLength workers.
                for (int i = 0; i < PoolLength; i++)
                {
                    Worker worker = CreateWorker();
                    _currentPool.Add(worker);
                }
            }
        }

        public bool HasFreeSlot()
        {
            lock (_lockObject)
            {
                // The answer can be stale once the lock is released; claim a worker only through
                // FindAndReserveFirstFreeSlot.
                Worker worker = _currentPool.FirstOrDefault(t => t.IsAvailable);
                return worker != null;
            }
        }

        internal Worker FindAndReserveFirstFreeSlot()
        {
            try
            {
                lock (_lockObject)
                {
                    Worker worker = _currentPool.FirstOrDefault(t => t.IsAvailable);
                    if (worker == null)
                    {
                        // Callers must handle null when every worker is taken.
                        return null;
                    }

                    worker.Reserve();

                    return worker;
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("FindAndReserveFirstFreeSlot exception", ex);
                }
                // Rethrows after logging, keeping the original stack trace.
                throw;
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        private void Dispose(bool disposing)
        {
            if (_disposed)
            {
                return;
            }

            if (disposing)
            {
                DisposeManagedResources();
            }

            _disposed = true;
        }

        protected virtual void DisposeManagedResources()
        {
            lock (_lockObject)
            {
                // Only empties the list; the workers themselves are not disposed here.
                _currentPool.Clear();
            }
        }
    }
}
