/*
 * Treats persisted operations as the queue: there is no in-memory collection, and every call goes
 * to Repository. Enqueue and DequeueWork only move an operation's status to ToBeExecuted and then
 * to Loading through StatusManager. HasEnqueuedWork asks the repository for a count, and
 * GetNextWork picks the next pending operation, immediate ones first.
 */
using System;
using SolraDex.AlyCE.LongOperationEngine.Exceptions;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
    internal class QueueManager
    {
        #region Private Constants and Variables
        private static readonly object Lock = new object();
        private static readonly ILogManager Logger = FrameworkServices.Logger;
        #endregion

        #region Construction and Destruction
        private static QueueManager _current;

        internal static QueueManager Current
        {
            get
            {
                if (_current == null)
                {
                    lock (Lock)
                    {
                        if (_current == null)
                        {
                            _current = new QueueManager();
                        }
                    }
                }

                return _current;
            }
        }

        private QueueManager()
        {
        }
        #endregion

        internal void Enqueue(ref LongOperation operation)
        {
            StatusManager.Current.SetStatus(ref operation, ExecutingStatus.ToBeExecuted);

            CoordinatorManager.Current.SignalNewEnquedItem();
        }

        internal bool HasEnqueuedWork
        {
            get
            {
                var queuedWorks = Repository.Current.CountEnqueudWorks();
                return queuedWorks > 0;
            }
        }

        internal LongOperation GetNextWork()
        {
            try
            {
                // Find an immediate Operation todo
                var nextWork = Repository.Current.FindNextTodoOperation(true);

                // Example: with one immediate and three non-immediate operations pending, the
                // immediate one is returned. The non-immediate query runs only when the first
                // finds nothing, and null means neither query found one.
                if (nextWork == null)
                {
                    // No immediate operation, Find a non immediate Operation todo
                    nextWork = Repository.Current.FindNextTodoOperation(false);
                }

                return nextWork;
            }
            catch (Exception ex)
            {
                Logger.Error("GetNextWork exception", ex);
                // Repository failures are logged and wrapped in QueueGetAndReserveWorkException.
                throw new QueueGetAndReserveWorkException(ex);
            }
        }

        internal void DequeueWork(ref LongOperation nextWork)
        {
            StatusManager.Current.SetStatus(ref nextWork, ExecutingStatus.Loading);
        }
    }
}
