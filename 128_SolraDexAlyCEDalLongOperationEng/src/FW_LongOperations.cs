/*
 * Persistence row for one queued long operation: request data, reservation and run flags, nullable
 * status, result and start/end times. It owns a one-to-one Parameters row and a one-to-many
 * Outputs collection. Mapper builds a full LongOperation or a light LongOperationInfo from it, and
 * can also update only its status fields. The scheduling, template, final-elaboration and child
 * members are marked obsolete.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    internal sealed class FW_LongOperations
    {
        /// <summary>
        /// Both collections start empty, so a newly built entity passes Mapper's non-null Outputs
        /// check and can take outputs without a null test.
        /// </summary>
        public FW_LongOperations()
        {
            Outputs = new HashSet<FW_LongOperationOutputs>();
            Childs = new HashSet<FW_LongOperationChild>();
        }

        public System.Guid Id { get; set; }

        public string ElaborationType { get; set; }

        public string Description { get; set; }

        public string StarterUserName { get; set; }

        public string BizName { get; set; }

        public System.DateTime RequestDateTime { get; set; }

        public bool IsReserved { get; set; }

        /// <summary>
        /// Mapper.EntityToDTO reads null as enum value 0. Both status and result are stored as the
        /// enum's integer value.
        /// </summary>
        public Nullable<int> ExecutingStatus { get; set; }

        public Nullable<int> OperationResult { get; set; }

        public Nullable<System.DateTime> StartedTime { get; set; }

        public Nullable<System.DateTime> EndedTime { get; set; }

        public bool IsRunnable { get; set; }

        [System.Obsolete("non supportato")]
        public Nullable<System.DateTime> ScheduledTime { get; set; }
    
        [System.Obsolete("non supportato")]
        public Nullable<System.Guid> ScheduledModelId { get; set; }
    
        [System.Obsolete("non supportato")]
        public bool IsTemplate { get; set; }
    
        [System.Obsolete("non supportato")]
        public Nullable<System.Guid> SourceTemplateId { get; set; }
    
        public bool IsImmediate { get; set; }
    
        public string ExecutorUserAccount { get; set; }
    
        public string ExecutorUserConfig { get; set; }

        public bool IsExclusiveExecutionRequest { get; set; }

        [System.Obsolete("non supportato")]
        public bool IsFinalElabRequest { get; set; }

        public bool TreatAllWarningsAsError { get; set; }

        public FW_LongOperationParameters Parameters { get; set; }

        public ICollection<FW_LongOperationOutputs> Outputs { get; set; }

        [System.Obsolete("non supportato")]
        public ICollection<FW_LongOperationChild> Childs { get; set; }

        /// <summary>
        /// Timestamp marks this as the row-version concurrency token for data-annotation-aware
        /// mapping.
        /// </summary>
        [Timestamp]
        public byte[] VersionTS { get; set; }

    }
}
