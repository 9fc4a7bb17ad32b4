/*
 * Records one trace row for a long operation: the operation's Guid, a row Guid, creation time,
 * trace code, user-facing description and an error flag.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.LongOperationEngine
{
    [DataContract(IsReference = true)]
    public class LongOperationTraceData
    {
        [DataMember]
        public Guid LongOperationId { get; set; }

        [DataMember]
        public Guid TraceRowId { get; set; }

        [DataMember]
        public DateTime CreationDate { get; set; }

        [DataMember]
        public string TraceCode { get; set; }

        [DataMember]
        public string UserDescription { get; set; }

        [DataMember]
        public bool IsError { get; set; }

        /// <summary>
        /// Rejects a null or empty traceCode with ArgumentNullException. It stamps local time and a
        /// new row Guid and copies only the Guid out of id, which must not be null.
        /// </summary>
        public static LongOperationTraceData CreateNew(LongOperationId id, string traceCode, string userDescription, bool isError)
        {
            if (string.IsNullOrEmpty(traceCode))
            {
                throw new ArgumentNullException("traceCode");
            }

            return new LongOperationTraceData
                       {
                           CreationDate = DateTime.Now,
                           TraceRowId = Guid.NewGuid(),
                           LongOperationId = id.OperationId,
                           UserDescription = userDescription,
                           TraceCode = traceCode,
                           IsError = isError
                       };
        }
    }
}
