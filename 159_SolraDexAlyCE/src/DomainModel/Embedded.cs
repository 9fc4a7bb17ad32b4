/*
 * Data-contract enumerations describing how a domain field is formatted and checked: its format
 * type, letter case, allowed characters, binary content kind, trimming, comparison with zero and
 * currency. Several enums give extra names to existing values, so those names are interchangeable
 * once parsed; FormatTypeEnum instead gives every name its own value. Where zero is named, a
 * default-initialised field takes that member, which is not always the one called None.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common;

namespace SolraDex.AlyCE.DomainModel
{
  [DataContract]
  public enum FormatTypeEnum
  {
    /// <summary>
    /// Text is 0, so an unset FormatTypeEnum reads as Text; no member has the value 1.
    /// </summary>
    [EnumMember]Text = 0,
    [EnumMember]Numeric = 2,
    [EnumMember]Time = 3,
    [EnumMember]Date = 4,
    /// <summary>
    /// Numbering is not sequential: 0 to 4, 101 to 111, 1000, then 20 to 28 and 1001 to 1084, so
    /// the numeric order of members differs from their declaration order.
    /// </summary>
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
    /// <summary>
    /// From here the values run 1001 to 1084 in declaration order, with no gaps and no shared
    /// values.
    /// </summary>
    [EnumMember]AZIENDE_REF = 1001,
    [EnumMember]AlphaNumeric = 1002,
    [EnumMember]ApprPrice = 1003,
    [EnumMember]Bit = 1004,
    [EnumMember]Boolean = 1005,
    [EnumMember]Cambio = 1006,
    [EnumMember]Char = 1007,
    [EnumMember]CharLength = 1008,
    /// <summary>
    /// CheckBox and Checkbox differ only in case yet are separate members, 1009 and 1010.
    /// </summary>
    [EnumMember]CheckBox = 1009,
    [EnumMember]Checkbox = 1010,
    [EnumMember]CurrentAzienda = 1011,
    [EnumMember]Data = 1012,
    [EnumMember]DateTime = 1013,
    [EnumMember]Deci = 1014,
    [EnumMember]Decimal = 1015,
    [EnumMember]DefaultTypeList = 1016,
    [EnumMember]Double = 1017,
    [EnumMember]File = 1018,
    [EnumMember]Fixed = 1019,
    [EnumMember]Float = 1020,
    [EnumMember]GEAsCurrency = 1021,
    [EnumMember]GEAsDate = 1022,
    [EnumMember]GEAsDateTime = 1023,
    [EnumMember]GEAsString = 1024,
    [EnumMember]GEFormat = 1025,
    [EnumMember]GuidType = 1026,
    [EnumMember]HiLoLookup = 1027,
    [EnumMember]IDMEDIA = 1028,
    [EnumMember]ITCode = 1029,
    [EnumMember]Id = 1030,
    [EnumMember]Image = 1031,
    [EnumMember]Importo = 1032,
    [EnumMember]ImportoCambio = 1033,
    [EnumMember]ImportoMedio = 1034,
    [EnumMember]ImportoSingolo = 1035,
    [EnumMember]Int = 1036,
    [EnumMember]IntDate = 1037,
    [EnumMember]Integer = 1038,
    [EnumMember]IntervalCriteria = 1039,
    [EnumMember]IsBoolean = 1040,
    [EnumMember]IsCoFreeField = 1041,
    [EnumMember]IsDate = 1042,
    [EnumMember]IsDateTime = 1043,
    [EnumMember]IsExternalCode = 1044,
    [EnumMember]IsFileName = 1045,
    [EnumMember]IsInteger = 1046,
    [EnumMember]IsMoney = 1047,
    [EnumMember] IsMoney1 = 1048,
    [EnumMember] IsMoney2 = 1049,
    [EnumMember]IsOdbcPath = 1050,
    [EnumMember]IsPercentage = 1051,
    [EnumMember]IsQuantity = 1052,
    [EnumMember]IsSimpleText = 1053,
    [EnumMember] IsSimpleText16 = 1054,
    [EnumMember] IsSimpleText32 = 1055,
    [EnumMember]IsState = 1056,
    [EnumMember]IsStateTable = 1057,
    [EnumMember]LargeText = 1058,
    [EnumMember]Long = 1059,
    [EnumMember]LongString = 1060,
    [EnumMember]Long_Description = 1061,
    [EnumMember]Lookup = 1062,
    [EnumMember]Memo = 1063,
    [EnumMember]NotSpecified = 1064,
    [EnumMember]Percentual = 1065,
    [EnumMember]Percentuale = 1066,
    [EnumMember]ReferenceEntity = 1067,
    [EnumMember]RichText = 1068,
    [EnumMember]Rtf = 1069,
    [EnumMember]String = 1070,
    [EnumMember]TaxCode = 1071,
    [EnumMember]UIDate = 1072,
    [EnumMember]UniqueIdentifier = 1073,
    [EnumMember]UserDefined = 1074,
    [EnumMember]Variant = 1075,
    /// <summary>
    /// These lower-case names differ only in case from members above (boolean and Boolean, integer
    /// and Integer, price and Price) but have their own values, so only a case-sensitive match on
    /// names keeps them apart.
    /// </summary>
    [EnumMember]boolean = 1076,
    [EnumMember]currency = 1077,
    [EnumMember]integer = 1078,
    [EnumMember]logical = 1079,
    [EnumMember]money = 1080,
    [EnumMember]percentage = 1081,
    [EnumMember]price = 1082,
    [EnumMember]quantity = 1083,
    [EnumMember]real = 1084
  }

  [DataContract]
  public enum StringCaseTypeEnum
  {
    /// <summary>
    /// Any is 0 and the default; UpperCase and LowerCase are aliases of 1 and 2.
    /// </summary>
    [EnumMember]Any = 0,
    [EnumMember]Upper = 1,
    [EnumMember]Lower = 2,
    [EnumMember]UpperCase = Upper,
    [EnumMember]LowerCase = Lower
  }

  [DataContract]
  public enum AllowedChars
  {
    /// <summary>
    /// All is the zero default, also reachable as NoFilter and None; the underscored and
    /// differently cased names map onto 1 to 6.
    /// </summary>
    [EnumMember]All = 0,
    [EnumMember]Alphanumeric = 1,
    [EnumMember]Alphabetical = 2,
    [EnumMember]Numeric = 3,
    [EnumMember]AlphanumericNoSpace = 4,
    [EnumMember]AlphabeticalNoSpace = 5,
    [EnumMember]NumericNoSpace = 6,
    [EnumMember]Limited  = 7, // cioè qulla limitata con l'implementazione parallela della base dati
    [EnumMember]AlphaNumeric = Alphanumeric,
    [EnumMember]AlphaNumeric_NoSpace = AlphanumericNoSpace,
    [EnumMember]Alphabetical_NoSpace = AlphabeticalNoSpace,
    [EnumMember]Numeric_NoSpace = NumericNoSpace,
    [EnumMember]NoFilter = All,
    [EnumMember]None = All,
    /// <summary>
    /// DigitsText is the only member after the aliases with a value of its own, 8.
    /// </summary>
    [EnumMember]DigitsText = 8
  }

	[DataContract]
	public enum BinaryTypes
	{
    /// <summary>
    /// Numbering starts at 1, so default(BinaryTypes), which is 0, matches no named member.
    /// </summary>
    [EnumMember]Image = 1,
    [EnumMember]Textual = 2,
    [EnumMember]Binary = 3
	}

  [DataContract]
  public enum TrimTypes
  {
    /// <summary>
    /// None is 0 and the default; Trim, TrimStart and TrimEnd are 1 to 3.
    /// </summary>
    [EnumMember]None = 0,
    [EnumMember]Trim = 1,
    [EnumMember]TrimStart = 2,
    [EnumMember]TrimEnd = 3,
    // The names TrimAttribute and the entities use.
    Both = Trim,
    LeftOnly = TrimStart,
    RightOnly = TrimEnd,
    End = TrimEnd
  }

  [DataContract]
  public enum CompareToZeroEnum
  {
    /// <summary>
    /// Values are implicit, 0 to 5 in declaration order, so inserting a member before NotEqual
    /// renumbers every primary after it; the aliases below follow automatically.
    /// </summary>
    [EnumMember]AnyCompareValue,
    [EnumMember]GreaterThanOrEqual,
    [EnumMember]GreaterThan,
    [EnumMember]LessThanOrEqual,
    [EnumMember]LessThan,
    [EnumMember]NotEqual,
    [EnumMember]None = AnyCompareValue,
    [EnumMember]GreaterOrEqualValue = GreaterThanOrEqual,
    [EnumMember]GreaterValue = GreaterThan,
    [EnumMember]LessOrEqualValue = LessThanOrEqual,
    [EnumMember]LessValue = LessThan,
    [EnumMember]NotEqualsValue = NotEqual,
    /// <summary>
    /// GreaterThanZero is another name for GreaterThan, 2.
    /// </summary>
    [EnumMember]GreaterThanZero = GreaterThan
  }

  [DataContract]
  public enum CurrencyTypeEnum
  {
    /// <summary>
    /// Company through Specified are implicitly 0 to 3 and the explicit run continues at 4; None is
    /// 7, not 0, so an unset CurrencyTypeEnum reads as Company rather than None.
    /// </summary>
    [EnumMember]Company,
    [EnumMember]Document,
    [EnumMember]Other,
    [EnumMember]Specified,
    [EnumMember]CompanyBase = Company,
    [EnumMember]EntityCurrency = 4,
    [EnumMember]EntityExternalCurrency = 5,
    [EnumMember]Eur = 6,
    [EnumMember]None = 7
  }

}
