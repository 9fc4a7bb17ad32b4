using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Messages;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.AlyCE.Common
{
  /// <summary>
  /// Serialized by member name, so renaming a member breaks existing clients. The numbers are
  /// grouped by tens for each kind of comparison.
  /// </summary>
  [DataContract]
  public enum SearchComparer
  {
    [EnumMember]Equal = 0,
    [EnumMember]NotEqual = 1,
    [EnumMember]GreaterThan = 10,
    [EnumMember]LessThan = 11,
    [EnumMember]GreaterOrEqualThan = 12,
    [EnumMember]LessOrEqualThan = 13,
    [EnumMember]Contains = 20,
    [EnumMember]NotContains = 21,
    [EnumMember]StartsWith = 30,
    [EnumMember]EndsWith = 40
  }

  /// <summary>
  /// None (0) means no operator is applied.
  /// </summary>
  [DataContract]
  public enum SearchLogicalOperators
  {
    [EnumMember]None=0,
    [EnumMember]And=1,
    [EnumMember]Or=2,
    [EnumMember]Not=3
  }

  /// <summary>
  /// No explicit values are given, so ASC is 0 and DESC is 1, set by their order.
  /// </summary>
  [DataContract]
  public enum SearchResultOrderMode
  {
    [EnumMember]ASC,
    [EnumMember]DESC
  }
}
