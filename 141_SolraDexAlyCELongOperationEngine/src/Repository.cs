/*
 * Thin wrapper over the data-access repository. Each method creates a fresh
 * ILongOperationRepository from LongOperationsRepositoryFactory, makes one call and disposes it
 * when the using block ends, so nothing is held between calls. Methods that take an object or
 * string argument reject null with ArgumentNullException, and GetExecutingOperations also rejects
 * an empty name.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Dal.LongOperationEngine;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.LongOperationEngine
{
    internal class Repository
    {
        #region Private Constants and Variables
        private static readonly object Lock = new object();
        #endregion

        #region Construction and Destruction
        private static Repository _current;

        internal static Repository Current
        {
            get
            {
                if (_current == null)
                {
                    lock (Lock)
                    {
                        if (_current == null)
                        {
                            _current = new Repository();
                        }
                    }
                }

                return _current;
            }
        }

        private Repository()
        {
        }
        #endregion

        #region Pubblication
        /// <summary>
        /// The caller's reference is replaced by the instance the data layer returns, so after the
        /// call the caller holds the published version.
        /// </summary>
        internal void Publish(ref LongOperation operation)
        {
            if (operation == null) throw new ArgumentNullException("operation");

            using (ILongOperationRepository repository = LongOperationsRepositoryFactory.Create())
            {
                operation = repository.Publish(operation);
            }
        }
        #endregion

        #region Read
        internal LongOperation Read(LongOperationId operationId)
        {
            if (operationId == null) throw new ArgumentNullException("operationId");

            using (ILongOperationRepository repository = LongOperationsRepositoryFactory.Create())
            {
                // The data layer is queried with the inner OperationId value rather than the
                // wrapper; OutputManager treats a null result as not found.
                var data = operationId.OperationId;
                return repository.GetOperationById(data);
            }
        }
        #endregion

        #region FindNextTodoOperation
        internal int CountEnqueudWorks()
        {
            using (var repository = LongOperationsRepositoryFactory.Create())
            {
                return repository.CountEnqueuedWorks();
            }
        }

        internal LongOperation FindNextTodoOperation(bool immediateOperation)
        {
            using (var repository = LongOperationsRepositoryFactory.Create())
            {
                // The result is obtained before the repository is disposed. GetNextWork's two
                // lookups each open a separate repository.
                return repository.FindNextTodoOperation(immediateOperation);
            }
        }

        internal IList<LongOperationInfo> GetExecutingOperations(string bizName)
        {
            // An empty name is rejected too, with ArgumentNullException rather than
            // ArgumentException.
            if (string.IsNullOrEmpty(bizName)) throw new ArgumentNullException("bizName");

            using (var repository = LongOperationsRepositoryFactory.Create())
            {
                return repository.GetExecutingOperations(bizName);
            }
        }
        #endregion

        #region FastStatusUpdate
        internal void FastStatusUpdate(LongOperation operation)
        {
            if (operation == null) throw new ArgumentNullException("operation");

            using (ILongOperationRepository repository = LongOperationsRepositoryFactory.Create())
            {
                repository.FastStatusUpdate(operation);
            }
        }

        internal void FastReserveUpdate(LongOperation operation)
        {
            if (operation == null) throw new ArgumentNullException("operation");

            using (ILongOperationRepository repository = LongOperationsRepositoryFactory.Create())
            {
                repository.FastReserveUpdate(operation);
            }
        }
        #endregion

        internal ExecutingStatus GetOperationStatus(LongOperationId operationId)
        {
            if (operationId == null) throw new ArgumentNullException("operationId");

            using (ILongOperationRepository repository = LongOperationsRepositoryFactory.Create())
            {
                // Passes the wrapper id as it stands, unlike Read, which passes the inner
                // OperationId.
                return repository.GetOperationStatus(operationId);
            }
        }
    }
}
