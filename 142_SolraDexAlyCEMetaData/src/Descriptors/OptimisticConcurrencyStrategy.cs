/*
 * Optimistic concurrency kinds with fixed numeric values, exposed as data contract enum members.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  [DataContract]
  public enum OptimisticConcurrencyStrategy {
    [EnumMember]
    Timestamp = 0,

    [EnumMember]
    Guid = 1,

    [EnumMember]
    Serial = 2
  }
}
