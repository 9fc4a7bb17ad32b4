/*
 * Enumerations that describe a search: the comparison applied to a field, the logical operator
 * joining conditions, and the sort direction of results. Each is a data contract, and most members
 * are aliases sharing the value of a primary member, so code reading or switching on these enums
 * sees only the primary values: Equals, IsEqual and Eq all arrive as 0.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Messages;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.AlyCE.Common
{
  [DataContract]
  public enum SearchComparer
  {
    /// <summary>
    /// Primary values fall in bands: 0 and 1 for equality, 10 to 13 for ordering, 20 and 21 for
    /// substring tests, 30 and 40 for prefix and suffix, and 41 to 43 for the last three members.
    /// </summary>
    [EnumMember]Equal = 0,
    [EnumMember]NotEqual = 1,
    [EnumMember]GreaterThan = 10,
    [EnumMember]LessThan = 11,
    [EnumMember]GreaterOrEqualThan = 12,
    [EnumMember]LessOrEqualThan = 13,
    [EnumMember]Contains = 20,
    [EnumMember]NotContains = 21,
    [EnumMember]StartsWith = 30,
    [EnumMember]EndsWith = 40,
    /// <summary>
    /// The aliases down to NotLike add names, not values; a switch over SearchComparer may list
    /// only one of Ge, GreaterThanEquals and GreaterOrEqualThan, since duplicate case values do not
    /// compile.
    /// </summary>
    [EnumMember]GreaterThanOrEqual = GreaterOrEqualThan,
    [EnumMember]LessThanOrEqual = LessOrEqualThan,
    [EnumMember]BeginsWith = StartsWith,
    [EnumMember]Eq = Equal,
    [EnumMember]Equals = Equal,
    [EnumMember]EqualsComparer = Equal,
    [EnumMember]IsEqual = Equal,
    [EnumMember]NotIsEqual = NotEqual,
    [EnumMember]Different = NotEqual,
    [EnumMember]NotEquals = NotEqual,
    [EnumMember]GreaterThanEquals = GreaterOrEqualThan,
    [EnumMember]LessThanEquals = LessOrEqualThan,
    [EnumMember]Ge = GreaterOrEqualThan,
    [EnumMember]Lt = LessThan,
    [EnumMember]LtEq = LessOrEqualThan,
    [EnumMember]SmallerThan = LessThan,
    [EnumMember]SmallerOrEqualThan = LessOrEqualThan,
    [EnumMember]Begins = StartsWith,
    [EnumMember]StartWith = StartsWith,
    [EnumMember]EndWith = EndsWith,
    [EnumMember]Like = Contains,
    [EnumMember]NotLike = NotContains,
    /// <summary>
    /// New comparisons take fresh values after EndsWith instead of reusing an alias.
    /// </summary>
    [EnumMember]IContains = 41,
    [EnumMember]Exists = 42,
    [EnumMember]NotNull = 43
  }

  [DataContract]
  public enum SearchLogicalOperators
  {
    /// <summary>
    /// None is 0, so a default SearchLogicalOperators is None; Undefined and Equal are further
    /// names for it.
    /// </summary>
    [EnumMember]None=0,
    [EnumMember]And=1,
    [EnumMember]Or=2,
    [EnumMember]Not=3,
    [EnumMember]AND = And,
    [EnumMember]OR = Or,
    [EnumMember]AndLogical = And,
    [EnumMember]AndLogicalOperator = And,
    [EnumMember]AndOperator = And,
    [EnumMember]OrLogical = Or,
    [EnumMember]OrOperator = Or,
    [EnumMember]Undefined = None,
    [EnumMember]Equal = None
  }

  [DataContract]
  public enum SearchResultOrderMode
  {
    /// <summary>
    /// Implicit values: ASC is 0 and DESC is 1, so default(SearchResultOrderMode) is ascending.
    /// </summary>
    [EnumMember]ASC,
    [EnumMember]DESC,
    // The data layer writes the mode into ORDER BY with ToString, which takes the name that a
    // binary search of the runtime's name table (sorted by value, then by declaration) lands on:
    // in this order Asc for 0 and DESC for 1, both SQL keywords.
    [EnumMember]Ascending = ASC,
    [EnumMember]Descending = DESC,
    [EnumMember]Asc = ASC
  }
}
