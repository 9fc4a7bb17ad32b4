/*
 * Holds the value rules of a property: maximum length, scale, compare-to-zero setting, allowed
 * characters, letter case, system type, format, currency link, range name, auto-fill and
 * auto-trim, binary kind, and minimum and maximum values. The nullable members can be left without
 * a value, and MinValue and MaxValue are kept as strings rather than numbers.
 */
using System;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IPropertyDomainInfo {
    int MaxLength { get; set; }

    Nullable<int> Scale { get; set; }

    Nullable<CompareToZeroEnum> CompareToZero { get; set; }

    Nullable<AllowedChars> AllowedChars { get; set; }

    Nullable<StringCaseTypeEnum> StringCaseType { get; set; }

    string SystemTypeName { get; set; }

    FormatTypeEnum GEType { get; set; }

    Nullable<CurrencyTypeEnum> CurrencyLink { get; set; }

    /// <summary>
    /// Marked obsolete, so each use draws a compiler warning whose message points to Mandatory on
    /// IPropertyDescriptor.
    /// </summary>
    [Obsolete("Utilizzare Mandatory")]
    bool AllowNull { get; set; }

    string RangeName { get; set; }

    bool IsAutoFill { get;}

    /// <summary>
    /// The property holds the entity's document-archive publication (shown by the archiving control).
    /// </summary>
    bool IsPubblicazioneDMS { get; set; }

    Nullable<char> AutoFillChar { get; set; }

    Nullable<TrimTypes> AutoTrimMode { get;set; }

    Nullable<BinaryTypes> BinaryType { get; set; }

    string EntityCurrencyPath { get; set; }

    string MinValue { get; set; }

    string MaxValue { get; set; }
  }
}
