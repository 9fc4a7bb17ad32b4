using System;
using System.Diagnostics.CodeAnalysis;

namespace SolraDex.AlyCE.Interop;

/// <summary>
/// Late-bound view of an ADO recordset (the members the export reads).
/// </summary>
[ComProgId(ProgIdConstants.AdoDBRecordsetValue)]
public interface IRecordset : IDisposable
{
    IFields Fields { get; }

    int RecordCount { get; }

    bool EOF { get; }

    object Bookmark { get; set; }

    /// <summary>
    /// The remaining records as a two-dimensional array [field, record].
    /// </summary>
    object GetRows();

    IRecordset Clone();

    void MoveFirst();

    void MoveNext();
}

/// <summary>
/// Late-bound view of an ADO field (current record of its recordset).
/// </summary>
public interface IField
{
    string Name { get; }

    DataTypeEnum Type { get; }

    [return: MaybeNull]
    object Value { get; }
}

/// <summary>
/// ADO field data types (the values of the ADO enumeration).
/// </summary>
public enum DataTypeEnum : int
{
    adEmpty = 0,
    adSmallInt = 2,
    adInteger = 3,
    adSingle = 4,
    adDouble = 5,
    adCurrency = 6,
    adDate = 7,
    adBSTR = 8,
    adIDispatch = 9,
    adError = 10,
    adBoolean = 11,
    adVariant = 12,
    adIUnknown = 13,
    adDecimal = 14,
    adTinyInt = 16,
    adUnsignedTinyInt = 17,
    adUnsignedSmallInt = 18,
    adUnsignedInt = 19,
    adBigInt = 20,
    adUnsignedBigInt = 21,
    adFileTime = 64,
    adGUID = 72,
    adBinary = 128,
    adChar = 129,
    adWChar = 130,
    adNumeric = 131,
    adUserDefined = 132,
    adDBDate = 133,
    adDBTime = 134,
    adDBTimeStamp = 135,
    adChapter = 136,
    adPropVariant = 138,
    adVarNumeric = 139,
    adVarChar = 200,
    adLongVarChar = 201,
    adVarWChar = 202,
    adLongVarWChar = 203,
    adVarBinary = 204,
    adLongVarBinary = 205,
    adArray = 0x2000,
}
