/*
 * Runs queued long operations on two worker pools: one that only immediate operations may use, and
 * one that any operation may use. StartExecutorManager reads the pool length from app settings,
 * builds both pools, and starts a session-bearing timer that calls TryDequeWork every 30 seconds
 * after a 5-second first delay. Each pass takes the next operation from QueueManager, picks a pool
 * and reserves a slot. It then claims the operation through StatusManager, marks it Loading and
 * then Executing, and hands it to the worker. StopExecutorManager, which Dispose also calls,
 * releases the pools and the timer.
 */
using System;
using System.Configuration;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.LongOperationEngine.Exceptions;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
    internal class ExecutorManager : IDisposable
    {
        #region Private Constants and Variables
        private static readonly object Lock = new object();
        private static readonly ILogManager Logger = FrameworkServices.Logger;
        #endregion

        #region Construction and Destruction
        private static ExecutorManager _current;

        private ITimer _backupTimer;

        /// <summary>
        /// Both pools are built with this same length.
        /// </summary>
        private int _poolLength;

        internal static ExecutorManager Current
        {
            get
            {
                if (_current == null)
                {
                    lock (Lock)
                    {
                        if (_current == null)
                        {
                            _current = new ExecutorManager();
                        }
                    }
                }

                return _current;
            }
        }

        private ExecutorManager()
        {
        }

        // Workpool length
        public int PoolLength
        {
            get { return _poolLength; }
        }
        #endregion

        #region Pool storage

        private WorkingPool _highPriorityWorkerPool;
        private WorkingPool _lowPriorityWorkerPool;

        /// <summary>
        /// ThreadStatic, so each thread running TryDequeWork has its own flag; Threading.Timer
        /// callbacks can overlap on different pool threads. InternalTryDequeWork sets it to tell
        /// the loop on the same thread to stop.
        /// </summary>
        [ThreadStatic]
        private static bool _noWorkingPoolForNextWork;

        #endregion

        internal void StartExecutorManager()
        {
            // Any failure, including WorkingPoolInitializeException, is logged and swallowed here.
            // If the high-priority pool fails, the low-priority pool and the timer are not
            // created.
            try
            {
                if (Logger.IsDebugEnabled()) Logger.Debug("Starting executor manager");

                var poolLengthAsString = ConfigurationManager.AppSettings["LongOperations_WorkerPoolLength"] ?? string.Empty;
                // A missing setting becomes an empty string, which fails TryParse and gives the
                // default 10; a value such as "0" or "-5" parses and is used as it stands.
                if (!Int32.TryParse(poolLengthAsString, out _poolLength))
                {
                    if (Logger.IsWarnEnabled()) Logger.Warn("Invalid 'LongOperations_WorkerPoolLength' setting: value '{0}' is not a valid 'Int32'. Default value '10' used.", poolLengthAsString);
                    _poolLength = 10;
                }

                _highPriorityWorkerPool = CreateAndInitializeWorkerPool(true);
                _lowPriorityWorkerPool = CreateAndInitializeWorkerPool(false);

                // Avvio un timer di backup per attivare ExecutorManager
                var session = FrameworkServices.Session;
                _backupTimer = new TimerWithSessionInfo(session, TryDequeWork);
                _backupTimer.Interval = TimeSpan.FromSeconds(30);
                _backupTimer.Start();
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("Starting executor manager exeception", ex);
            }
        }


        /// <summary>
        /// Each resource is released in its own try block, so a failure disposing one does not stop
        /// the others from being released.
        /// </summary>
        internal void StopExecutorManager()
        {
            if (Logger.IsDebugEnabled()) Logger.Debug("Stopping executor manager");

            try
            {
                if (_lowPriorityWorkerPool != null)
                {
                    _lowPriorityWorkerPool.Dispose();
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("Disposing _lowPriorityWorkerPool exception", ex);
            }
            try
            {
                if (_highPriorityWorkerPool != null)
                {
                    _highPriorityWorkerPool.Dispose();
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("Disposing _highPriorityWorkerPool exception", ex);
            }
            try
            {
                if (_backupTimer != null)
                {
                    _backupTimer.Dispose();
                    _backupTimer = null;
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("Disposing backup timer exception", ex);
            }
        }

        #region Private Methods
        /// <summary>
        /// Any failure in construction or Initialize is logged and rethrown as
        /// WorkingPoolInitializeException.
        /// </summary>
        private WorkingPool CreateAndInitializeWorkerPool(bool highPriority)
        {
            try
            {
                var workingPool = new ThreadWorkingPool(this.PoolLength, highPriority);
                workingPool.Initialize();
                return workingPool;
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("CreateAndInitializeWorkerPool worker pool exception", ex);
                throw new WorkingPoolInitializeException(ex);
            }
        }

        /// <summary>
        /// True only when at least one pool has a free slot and the repository counts more than
        /// zero queued operations. The slot test comes first, so the count is skipped when both
        /// pools are full.
        /// </summary>
        private bool HasEnqueuedWork
        {
            get
            {
                if (!_highPriorityWorkerPool.HasFreeSlot() && !_lowPriorityWorkerPool.HasFreeSlot())
                {
                    if (Logger.IsInfoEnabled())
                        Logger.Info("All WorkerPools are FULL. No more Works can be processed at this time...");

                    // refuse to retrieve operations when there is no worker available
                    return false;
                }

                return QueueManager.Current.HasEnqueuedWork;
            }
        }

        /// <summary>
        /// Keeps dequeuing while a free slot and queued work both exist and the next work has a
        /// pool to run in; a failure on one item is logged and the loop tries again.
        /// </summary>
        internal void TryDequeWork()
        {
            try
            {
                while (HasEnqueuedWork)
                {
                    // Reset before each item, so only the current attempt decides whether to
                    // break.
                    _noWorkingPoolForNextWork = false;
                    try
                    {
                        InternalTryDequeWork();
                    }
                    catch (Exception ex)
                    {
                        if (Logger.IsWarnEnabled()) Logger.Warn("InternalTryDequeWork exception (ignored)", ex);
                    }
                    // Example: the low pool is full, the high pool has free slots and the next
                    // work is non-immediate. HasEnqueuedWork stays true, so without this break the
                    // loop would fetch that same operation again and again. The other early
                    // returns leave the flag false and let the loop check again.
                    if (_noWorkingPoolForNextWork)
                    {
                        break;
                    }
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("TryDequeWork exception", ex);
            }
        }

        /// <summary>
        /// this method will attempt to dequeue a work from queue or returns immediately
        /// </summary>
        private void InternalTryDequeWork()
        {
            // GetNextWork prefers immediate operations, so the pool choice below sees an immediate
            // one whenever any is pending.
            var nextWork = QueueManager.Current.GetNextWork();

            if (nextWork == null)
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("Expected a Work to start but nothing found...");

                return;
            }

            var workingPool = InternalGetWorkingPool(nextWork);

            if (workingPool == null)
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("No WorkingPool available: Work not executed");
                _noWorkingPoolForNextWork = true;
                return;
            }

            // The slot is reserved before the operation is claimed, so every later failure path
            // must release it or the pool loses that slot.
            var usedSlot = workingPool.FindAndReserveFirstFreeSlot();
            if (usedSlot == null)
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("WorkingPool found but no Worker available: Work not executed");
                return;
            }

            var statusManager = StatusManager.Current;
            // Can fail when another process or thread claimed the same operation; the reserved
            // slot is then released here.
            if (!statusManager.TryReserveOperation(ref nextWork))
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("TryReserveOperation failed: Work not executed");
                usedSlot.ReleaseWorker();
                return;
            }

            try
            {
                InternalStartWorkAsync(usedSlot, nextWork);
            }
            catch
            {
                // On a start failure the operation reservation and the slot are released so they
                // can be picked up again, and the original exception still propagates.
                if (Logger.IsWarnEnabled()) Logger.Warn("Error thrown when starting reserved operation '{0}': operation will be released", nextWork.Id);
                usedSlot.ReleaseWorker();
                if (!statusManager.TryReleaseOperation(ref nextWork))
                {
                    if (Logger.IsWarnEnabled()) Logger.Warn("TryReleaseOperation failed: ignored");
                }
                throw; // rethrow the same exception
            }
        }

        /// <summary>
        /// Immediate operations may use either pool, preferring the high-priority one; other
        /// operations may use only the low-priority pool. Example: immediate work with the high
        /// pool full and the low pool free goes to low, while non-immediate work with the low pool
        /// full gets null even if the high pool has room.
        /// </summary>
        private WorkingPool InternalGetWorkingPool(LongOperation operation)
        {
            if (operation.IsImmediate && _highPriorityWorkerPool.HasFreeSlot())
            {
                return _highPriorityWorkerPool;
            }
            if (_lowPriorityWorkerPool.HasFreeSlot())
            {
                return _lowPriorityWorkerPool;
            }

            if (Logger.IsDebugEnabled()) Logger.Debug("WorkingPools unavailable: Work not executed");
            return null;
        }

        /// <summary>
        /// Expects a slot just returned by FindAndReserveFirstFreeSlot: reserved but not busy. It
        /// marks the operation Loading and then Executing, records a start trace, and only then
        /// starts the worker. A throw before RunWorkerAsync reaches the catch in
        /// InternalTryDequeWork, which releases the slot and the reservation.
        /// </summary>
        private static void InternalStartWorkAsync(Worker worker, LongOperation operation)
        {
            if (worker == null) throw new ArgumentNullException("worker");
            if (operation == null) throw new ArgumentNullException("operation");

            if (worker.IsBusy) throw new ArgumentException("Invalid worker status: busy", "worker");
            if (!worker.IsReserved) throw new ArgumentException("Invalid worker status: not reserved", "worker");

            // dequeue Work from Queue manager
            QueueManager.Current.DequeueWork(ref operation);

            // claim current status (running)
            StatusManager.Current.SetStatus(ref operation, ExecutingStatus.Executing);

            // trace info
            TraceManager.Current.AddTraceData(operation, TraceManager.WellKnownCodes.STARTING_UP_LONG_OPERATION, null, false);

            // Async start for worker
            worker.RunWorkerAsync(operation);
        }
        #endregion

        #region IDisposable
        /// <summary>
        /// Only stops the pools and timer; _current keeps this instance, and StartExecutorManager
        /// can build new pools and a new timer for it.
        /// </summary>
        public void Dispose()
        {
            StopExecutorManager();
        }
        #endregion
    }
}
