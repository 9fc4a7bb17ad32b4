/*
 * Describes an export column from a wrapped recordset field. Name and title are the field name,
 * width is fixed at 8, and the cell type is mapped from the field's ADO data type. Values are read
 * from the field itself, so the result follows the recordset's current position.
 * RecordSetDynamic's Data moves that position before yielding each row.
 */
using System;
using static SolraDex.AlyCE.Export.SpreadSheet;
using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Shared;
using IField = SolraDex.AlyCE.Export.Interface.IField;

namespace SolraDex.AlyCE.Export.Fields
{
    public class FieldRecordSetDynamic : IField
    {
        public FieldRecordSetDynamic(Interop.IField field)
        {
            Field = field;
        }

        private Interop.IField Field { get; set; }

        public virtual string PropertyName
        {
            get { return Field.Name; }
        }

        public SpreadCellType Type
        {
            get
            {
                // Each type maps to one of three cell types: String, Number or Boolean.
                switch (Field.Type)
                {
                    case DataTypeEnum.adEmpty:
                    case DataTypeEnum.adBSTR:
                    case DataTypeEnum.adVariant:
                    case DataTypeEnum.adGUID:
                    case DataTypeEnum.adChar:
                    case DataTypeEnum.adWChar:
                    case DataTypeEnum.adVarChar:
                    case DataTypeEnum.adVarWChar:
                    case DataTypeEnum.adLongVarChar:
                    case DataTypeEnum.adLongVarWChar:
                        return SpreadCellType.String;
                    case DataTypeEnum.adDate:
                    case DataTypeEnum.adDBDate:
                    case DataTypeEnum.adDBTime:
                    case DataTypeEnum.adDBTimeStamp:
                        // Date and time types are written as text, not DateTime.
                        return SpreadCellType.String;
                    case DataTypeEnum.adSmallInt:
                    case DataTypeEnum.adInteger:
                    case DataTypeEnum.adSingle:
                    case DataTypeEnum.adDouble:
                    case DataTypeEnum.adCurrency:
                    case DataTypeEnum.adDecimal:
                    case DataTypeEnum.adTinyInt:
                    case DataTypeEnum.adUnsignedTinyInt:
                    case DataTypeEnum.adUnsignedSmallInt:
                    case DataTypeEnum.adUnsignedInt:
                    case DataTypeEnum.adBigInt:
                    case DataTypeEnum.adUnsignedBigInt:
                    case DataTypeEnum.adNumeric:
                    case DataTypeEnum.adVarNumeric:
                    case DataTypeEnum.adLongVarBinary:
                        return SpreadCellType.Number;
                    case DataTypeEnum.adBoolean:
                    case DataTypeEnum.adBinary:
                        return SpreadCellType.Boolean;

                    // Object, error, chapter, array and other non-scalar types are written as
                    // their text form.
                    case DataTypeEnum.adIDispatch:
                    case DataTypeEnum.adError:
                    case DataTypeEnum.adIUnknown:
                    case DataTypeEnum.adFileTime:
                    case DataTypeEnum.adUserDefined:
                    case DataTypeEnum.adChapter:
                    case DataTypeEnum.adPropVariant:
                    case DataTypeEnum.adVarBinary:
                    case DataTypeEnum.adArray:
                        return SpreadCellType.String;
                }

                // Any data type not listed here throws, and that includes types added to the
                // enumeration later.
                throw new ArgumentOutOfRangeException();
            }
        }

        public virtual string Title
        {
            get { return Field.Name; }
        }

        public ushort Width
        {
            get { return 8; }
        }

        /// <summary>
        /// Virtual so that the positional subclass can read from the row instead of the field.
        /// </summary>
        public virtual string GetValueString(IGetPropertyValue riga)
        {
            // The riga argument is not read here. The value is whatever the field holds for the
            // record the shared recordset is on at this moment.
            var valore = Field.Value;

            if (valore == null)
            {
                return null;
            }

            return valore.ToString();
        }
    }
}
