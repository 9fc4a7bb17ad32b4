/*
 * Maps property descriptors to grid column types and keeps a shared cache of state range values.
 * Range-valued properties become Lookup columns with their range name. The state entity's state-id
 * property gets the dedicated state column type. The rest are chosen by format type, and booleans
 * depend on the column's current Editable flag, so callers set that flag first. GetStato loads
 * state definitions on demand into the static cache.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns {
    public class Utility {
        /// <summary>
        /// One static collection shared by every grid. It is filled lazily by GetStato, and nothing
        /// shown here clears it.
        /// </summary>
        private static readonly RangeValueCollection StatiCollection = new RangeValueCollection();

        internal const string RANGE_FLAG_NAME = "FlagSiNoCO";

        internal static void SetColumnType(BaseColumn col, IPropertyDescriptor propDesc) {
            // The range check comes before the format mapping, so a range-valued boolean or number
            // still becomes a Lookup on its own range.
            if (propDesc.IsRangeValue) {
                col.ColType = TMSGrid.ColumnType.Lookup;
                col.RangeValuesName = propDesc.PropertyDomainInfo.RangeName;
                return;
            }

            col.ColType = GetColumnTypeFromDescriptor(col, propDesc);
        }

        private static TMSGrid.ColumnType GetColumnTypeFromDescriptor(BaseColumn col, IPropertyDescriptor propDesc) {
            TMSGrid.ColumnType colType;
            // Both names must match exactly, using string.Equals' ordinal, case-sensitive
            // comparison.
            var isStatoAttuale = string.Equals(propDesc.EntityName, StatoAttualeInfo.EntityRootName) && string.Equals(propDesc.PropertyName, StatoAttualeInfo.IdStato);
            if (isStatoAttuale) {
                colType = TMSGrid.ColumnType.StatiLiteEdit;
            } else {
                switch (propDesc.PropertyDomainInfo.GEType)
                {
                    case FormatTypeEnum.Numeric:
                    case FormatTypeEnum.Integer:
                    case FormatTypeEnum.Importo:
                    case FormatTypeEnum.ImportoSingolo:
                    case FormatTypeEnum.ImportoCambio:
                    case FormatTypeEnum.ImportoMedio:
                    case FormatTypeEnum.Cambio:
                    case FormatTypeEnum.Percentuale:
                        colType = TMSGrid.ColumnType.Currency;
                        break;

                    case FormatTypeEnum.Boolean:
                        // A read-only boolean is shown as a Lookup over the yes/no flag range
                        // rather than as a checkbox.
                        if (col.Editable) {
                            colType = TMSGrid.ColumnType.Check;
                        }
                        else {
                            colType = TMSGrid.ColumnType.Lookup;
                            col.RangeValuesName = RANGE_FLAG_NAME;
                        }
                        break;

                    case FormatTypeEnum.Data:
                        colType = TMSGrid.ColumnType.Date;
                        break;

                    case FormatTypeEnum.Time:
                        colType = TMSGrid.ColumnType.Time;
                        break;

                    default:
                        colType = TMSGrid.ColumnType.Text;
                        break;
                }
            }
            return colType;
        }

        /// <summary>
        /// Only grouping rows get a description: the row's value for the column, as text. Other
        /// rows get an empty string.
        /// </summary>
        internal static string GroupDescFunction(IRow r, ICol c) {
            if (r.IsGrouping())
                return r.GetValueByColumn(c).ToString();

            return string.Empty;
        }

        /// <summary>
        /// Example: code 5 is looked up as "5". On a miss, the states for code 5 are loaded through
        /// StatoManager, added to the cache, and searched again. If there is still no match, or the
        /// item is not a RangeValueState, the result is null.
        /// </summary>
        internal static RangeValueState GetStato(short code) {
            var rangeValueItem = StatiCollection.FindByRangeValue(code.ToString());
            if (rangeValueItem == null) {
                var stati = new StatoManager().GetStatiFromCodeStato(code);
                StatiCollection.AddRange(stati);
                rangeValueItem = StatiCollection.FindByRangeValue(code.ToString());
            }
            return rangeValueItem as RangeValueState;
        }
    }
}
