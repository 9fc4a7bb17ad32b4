/*
 * Holds the serializable state of one long operation: its Id, requester and executor, status and
 * result, timings, scheduling flags, output, print and query requests, startup parameter entity
 * and produced outputs. Equality and hash code depend only on Id. CreateEmpty builds a fresh
 * runnable operation with a new Guid, and AddOutput and RemoveOutput maintain the outputs list.
 * GetLongOperationInfo copies the scalar fields into a LongOperationInfo summary.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.LongOperationEngine
{
    [DataContract(IsReference = true)]
    public class LongOperation
    {
        private IList<LongOperationOutput> _outputs;
        /// <summary>
        /// Holds every ExecutingStatus value except None and Completed, computed once in the static
        /// constructor; the private setter keeps it fixed after that.
        /// </summary>
        public static List<ExecutingStatus> ExecutingStatuses { get; private set; }

        static LongOperation()
        {
            ExecutingStatuses =
                Enum.GetValues(typeof(ExecutingStatus)).Cast<ExecutingStatus>().Except(new[]
                                                                                       {
                                                                                           ExecutingStatus.None,
                                                                                           ExecutingStatus.Completed
                                                                                      }).ToList();
        }

        /// <summary>
        /// Equals and GetHashCode read only this value. GetHashCode and GetLongOperationInfo
        /// dereference it, so it must be set before either is used.
        /// </summary>
        [DataMember]
        public LongOperationId Id { get; set; }

        [DataMember]
        public IUserAccount ExecutorUserAccount { get; set; }

        [DataMember]
        public IUserConfiguration ExecutorUserConfig { get; set; }

        [DataMember]
        public string ElaborationType { get; set; }

        [DataMember]
        public string Description { get; set; }

        [DataMember]
        public string StarterUserName { get; set; }

        [DataMember]
        public string BizName { get; set; }

        /// <summary>
        /// CreateEmpty fills this from DateTime.Now, which is local time.
        /// </summary>
        [DataMember]
        public DateTime RequestDateTime { get; set; }

        [DataMember]
        public bool IsReserved { get; set; }

        [DataMember]
        public ExecutingStatus ExecutingStatus { get; set; }

        [DataMember]
        public OperationResult OperationResult { get; set; }

        [DataMember]
        public DateTime? StartedTime { get; set; }

        [DataMember]
        public DateTime? EndedTime { get; set; }

        [DataMember]
        public bool IsRunnable { get; set; }

        [DataMember]
        public bool IsExclusiveExecutionRequest { get; set; }

        [DataMember]
        public OutputConfigRequest OutputConfig { get; set; }

        [DataMember]
        public PrintConfigRequest PrintConfig { get; set; }

        [DataMember]
        public QueryConfigInfoRequest QueryConfig { get; set; }

        /// <summary>
        /// The getter creates an empty list on first read, so callers never see null even when no
        /// outputs were deserialized or added.
        /// </summary>
        [DataMember]
        public IList<LongOperationOutput> Outputs
        {
            get
            {
                if (_outputs == null)
                {
                    _outputs = new List<LongOperationOutput>();
                }
                return _outputs;
            }
            private set
            {
                _outputs = value;
            }
        }

        [DataMember]
        public bool IsImmediate { get; set; }

        /// <summary>
        /// Deve essere riportato nel server e ha l'obiettivo di rilevare i warning in fase di esecuzione del report ma di far
        /// terminare il report con errore
        /// </summary>
        [Obsolete("da eliminare")]
        [DataMember]
        public bool TreatAllWarningsAsError { get; set; }

        /// <summary>
        /// BaseLongOperationBiz casts this to its parameter type, so it must be an instance of that
        /// type or null.
        /// </summary>
        [DataMember]
        public BaseEntity StartupParameter { get; set; }

        /// <summary>
        /// Each output gets a fresh Guid, the key RemoveOutput later matches on. The created output
        /// is returned so the caller can keep its id.
        /// </summary>
        public LongOperationOutput AddOutput(string outputType, string outputPath, bool isRelativePath)
        {
            LongOperationOutput output =
                new LongOperationOutput
                {
                    OutputId = Guid.NewGuid(),
                    OutputPath = outputPath,
                    OutputType = outputType,
                    IsRelativePath = isRelativePath
                };

            Outputs.Add(output);
            return output;
        }

        /// <summary>
        /// Removes the first output with the given Guid and does nothing when none matches.
        /// </summary>
        public void RemoveOutput(Guid outputId)
        {
            var output = Outputs.FirstOrDefault(t => outputId.Equals(t.OutputId));
            if (output != null)
            {
                Outputs.Remove(output);
            }
        }

        /// <summary>
        /// Compares Ids with the static object.Equals, which calls LongOperationId.Equals. Two
        /// operations whose Ids are both null therefore count as equal.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (ReferenceEquals(this, obj)) return true;

            var other = obj as LongOperation;

            return other != null && Equals(Id, other.Id);
        }

        public override int GetHashCode()
        {
            return Id.GetHashCode();
        }

        public override string ToString()
        {
            return string.Format("Id: {0}", Id);
        }

        /// <summary>
        /// Starts with status and result None, runnable, not reserved, not exclusive,
        /// ElaborationType "UNKWN", and the given parameters entity as StartupParameter, which may
        /// be null.
        /// </summary>
        public static LongOperation CreateEmpty(string bizName, bool immediateExecution, BaseEntity customLongOperationServiceParameters)
        {
            return new LongOperation()
                   {
                       OperationResult = OperationResult.None,
                       ExecutingStatus = ExecutingStatus.None,
                       Id = new LongOperationId {OperationId = Guid.NewGuid()},
                       BizName = bizName,
                       ElaborationType = "UNKWN",
                       StartupParameter = customLongOperationServiceParameters,
                       IsReserved = false,
                       IsRunnable = true,
                       IsExclusiveExecutionRequest = false,
                       RequestDateTime = DateTime.Now,
                       IsImmediate = immediateExecution
                   };
        }

        /// <summary>
        /// Copies only scalar fields and flattens Id to its Guid. Configs, outputs, user accounts
        /// and the startup parameter are not carried over.
        /// </summary>
        public LongOperationInfo GetLongOperationInfo()
        {
            return new LongOperationInfo
                   {
                        Id = Id.OperationId,
                        ElaborationType = ElaborationType,
                        Description = Description,
                        StarterUserName = StarterUserName,
                        BizName = BizName,
                        RequestDateTime = RequestDateTime,
                        IsReserved = IsReserved,
                        ExecutingStatus = ExecutingStatus,
                        OperationResult = OperationResult,
                        StartedTime = StartedTime,
                        EndedTime = EndedTime,
                        IsRunnable = IsRunnable,
                        IsImmediate = IsImmediate,
                        IsExclusiveExecutionRequest = IsExclusiveExecutionRequest
                   };
        }
    }
}
