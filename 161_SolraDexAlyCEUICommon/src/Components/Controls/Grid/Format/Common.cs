/*
 * Supplies formatting callbacks for grid cells, along with the mapping from message priority to
 * colour. Grouping rows and null values yield no format or description. Cell colours come either
 * from the cell's own integer value or from the state looked up through Utility.GetStato's shared
 * cache. The priority mapping backs FormatBase's colours.
 */
using System;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Helpers;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format {
    public class Common {
        public enum MessagePriority { None, Empty, Info, Warning, Error, Critical }

        /// <summary>
        /// The value is parsed as an int. If parsing fails, TryParse leaves 0, so a value such as
        /// "abc" still produces a format with the colour for 0.
        /// </summary>
        internal static IFormatCell CellColorFunction(ICell cella) {
            if (cella.Row.IsGrouping()) {
                return null;
            }
            object objValue = cella.Row.GetValueByField(cella.Column.FieldName);
            if (objValue == null) return null;

            int valore;
            int.TryParse(objValue.ToString(), out valore);
            return new CellFormatCustom(cella, Utils.ColorToHexConverter(valore));
        }

        internal static string GroupDescFunction(IRow r, ICol c) {
            if (r.IsGrouping()) {
                return r.GetValueByColumn(c).ToString();
            }

            return string.Empty;
        }

        /// <summary>
        /// Example: a value of "12" returns the flow description of state 12. Values that are
        /// non-numeric or outside the short range return null, as do unknown states.
        /// </summary>
        internal static string StatiDescFunction(IRow row, SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns.ICol col) {
            if (row.IsGrouping()) {
                return null;
            }
            object objValue = row.GetValueByField(col.FieldName);
            if (objValue == null) return null;
            short codeStato;
            if (!short.TryParse(objValue.ToString(), out codeStato)) return null;

            var stato = Utility.GetStato(codeStato);
            if (stato == null) return null;
            return stato.DescrFlusso;
        }

        /// <summary>
        /// Follows the same parse and lookup path as StatiDescFunction but returns a format using
        /// the state's colour.
        /// </summary>
        internal static IFormatCell StatiFormatFunction(ICell cella) {
            if (cella.Row.IsGrouping()) {
                return null;
            }

            object objValue = cella.Row.GetValueByField(cella.Column.FieldName);
            if (objValue == null)
                return null;
            short codeStato;
            if (!short.TryParse(objValue.ToString(), out codeStato))
                return null;

            RangeValueState stato = Utility.GetStato(codeStato);
            if (stato == null)
                return null;

            return new CellFormatCustom(cella, Utils.ColorToHexConverter(stato.Color));
        }

        /// <summary>
        /// None maps to an empty string and Empty to a single space. Values cast from integers
        /// outside the enum throw.
        /// </summary>
        internal static string GetColorFromMessagePriority(MessagePriority priority) {
            switch (priority) {
                case MessagePriority.None:
                    return string.Empty;

                case MessagePriority.Empty:
                    return " ";

                case MessagePriority.Info:
                    return "#0000FF";  // Blu

                case MessagePriority.Warning:
                    return "#00FF00";  // Verde

                case MessagePriority.Error:
                    return "#FF7070";  // Rosso

                case MessagePriority.Critical:
                    return "#FF00FF";  // Viola

                default:
                    throw new ArgumentOutOfRangeException("priority", priority, null);
            }
        }
    }
}
