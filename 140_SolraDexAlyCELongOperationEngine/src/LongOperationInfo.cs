using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.LongOperationEngine
{
    /// <summary>
    /// The light view of a long operation (no parameters or outputs), for status and listings.
    /// </summary>
    [DataContract]
    public class LongOperationInfo
    {
        [DataMember] public Guid Id { get; set; }
        [DataMember] public string ElaborationType { get; set; }
        [DataMember] public string Description { get; set; }
        [DataMember] public string StarterUserName { get; set; }
        [DataMember] public string BizName { get; set; }
        [DataMember] public DateTime RequestDateTime { get; set; }
        [DataMember] public bool IsReserved { get; set; }
        [DataMember] public ExecutingStatus ExecutingStatus { get; set; }
        [DataMember] public OperationResult OperationResult { get; set; }
        [DataMember] public DateTime? StartedTime { get; set; }
        [DataMember] public DateTime? EndedTime { get; set; }
        [DataMember] public bool IsRunnable { get; set; }
        [DataMember] public bool IsImmediate { get; set; }
        [DataMember] public bool IsExclusiveExecutionRequest { get; set; }
    }
}
