/*
 * Contract for storing and querying long operations: publishing, picking the next operation to
 * run, listing executing ones per business name, and reading status and trace rows. It also writes
 * status or reservation changes. It is disposable, so each instance must be disposed by its
 * caller.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    using System;
    using System.Collections.Generic;
    using AlyCE.LongOperationEngine;

    internal interface ILongOperationRepository : IDisposable
    {
        LongOperation Publish(LongOperation operation);
        int CountEnqueuedWorks();
        LongOperation FindNextTodoOperation(bool immediate);
        IList<LongOperationInfo> GetExecutingOperations(string bizName);
        LongOperation GetOperationById(Guid id);
        ExecutingStatus GetOperationStatus(LongOperationId operationId);
        void FastStatusUpdate(LongOperation operation);
        void FastReserveUpdate(LongOperation operation);
        void AddTraceData(LongOperationTraceData traceData);
        IList<LongOperationTraceData> GetTraceData(Guid operationId);
    }
}
