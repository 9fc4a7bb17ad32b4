/*
 * Read-only view of a job: its id, description, type and owner, when it was requested, optional
 * start and end times, and its executing status and operation result.
 */
using System;

namespace SolraDex.AlyCE.Services.Common
{
    public interface IJobStatusDTO : IDTO, ICloneable
    {
        Guid Id { get; }
        string Description { get; }
        string JobType { get; }
        string Owner { get; }
        DateTime Requested { get; }
        DateTime? Started { get; }
        DateTime? Ended { get; }
        LongOperationEngine.ExecutingStatus ExecutingStatus { get; }
        LongOperationEngine.OperationResult OperationResult { get; }
    }
}
