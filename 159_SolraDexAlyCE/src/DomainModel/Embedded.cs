using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common;

namespace SolraDex.AlyCE.DomainModel
{
  /// <summary>
  /// Serialized by member name. The numeric values are not in order and may be stored elsewhere, so
  /// keep each one unchanged when adding members.
  /// </summary>
  [DataContract]
  public enum FormatTypeEnum
  {
    [EnumMember]Text = 0,
    [EnumMember]Numeric = 2,
    [EnumMember]Time = 3,
    [EnumMember]Date = 4,
    [EnumMember]Percentage = 101,
    [EnumMember]Flag = 103,
    [EnumMember]Binary = 105,
    [EnumMember]Interval = 110,
    [EnumMember]Guid = 111, 
    [EnumMember]Other = 1000,
    /// <summary>
    /// Puo' avere come valore di aggregazione:
    /// - lordo
    /// - netto
    /// - iva compresa
    /// </summary>
    [EnumMember]AdministrativeAmount = 20,
    [EnumMember]TradeAmount = 21,
    [EnumMember]Price = 22,
    [EnumMember]Quantity = 23,
    [EnumMember]Hypermedia = 24,
    [EnumMember]Company = 25,
    [EnumMember]Variante = 26,
 		[EnumMember]IdEntityWithDescriptions = 27,
    [EnumMember]EditPath = 28,
  }

  /// <summary>
  /// Serialized by name. Any (0) leaves the text case unchanged.
  /// </summary>
  [DataContract]
  public enum StringCaseTypeEnum
  {
    [EnumMember]Any = 0,
    [EnumMember]Upper = 1,
    [EnumMember]Lower = 2
  }

  /// <summary>
  /// Serialized by name. The NoSpace variants are the same sets without the space character.
  /// </summary>
  [DataContract]
  public enum AllowedChars
  {
    [EnumMember]All = 0,
    [EnumMember]Alphanumeric = 1,
    [EnumMember]Alphabetical = 2,
    [EnumMember]Numeric = 3,
    [EnumMember]AlphanumericNoSpace = 4,
    [EnumMember]AlphabeticalNoSpace = 5,
    [EnumMember]NumericNoSpace = 6,
    [EnumMember]Limited  = 7 // cioè qulla limitata con l'implementazione parallela della base dati
  }

	/// <summary>
	/// Serialized by name. The values start at 1, so 0 is not a defined member.
	/// </summary>
	[DataContract]
	public enum BinaryTypes
	{
    [EnumMember]Image = 1,
    [EnumMember]Textual = 2,
    [EnumMember]Binary = 3
	}

  /// <summary>
  /// Serialized by name. None (0) keeps the text as it is.
  /// </summary>
  [DataContract]
  public enum TrimTypes
  {
    [EnumMember]None = 0,
    [EnumMember]Trim = 1,
    [EnumMember]TrimStart = 2,
    [EnumMember]TrimEnd = 3
  }

  /// <summary>
  /// No explicit values are given, so the numbers follow declaration order and inserting a member
  /// shifts the ones after it.
  /// </summary>
  [DataContract]
  public enum CompareToZeroEnum
  {
    [EnumMember]AnyCompareValue,
    [EnumMember]GreaterThanOrEqual,
    [EnumMember]GreaterThan,
    [EnumMember]LessThanOrEqual,
    [EnumMember]LessThan,
    [EnumMember]NotEqual
  }

  /// <summary>
  /// No explicit values are given, so the numbers follow declaration order and reordering changes
  /// them.
  /// </summary>
  [DataContract]
  public enum CurrencyTypeEnum
  {
    [EnumMember]Company,
    [EnumMember]Document,
    [EnumMember]Other,
    [EnumMember]Specified
  }

}
