/*
 * Grid row over a QueryResultDataRow: cell reads go through the row's indexer and turn any failure
 * into null after optional debug logging. Writes convert the value to the column type declared in
 * the row header before storing it.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row
{
    /// <summary>
    ///     WR180138 : Implementazione riga basata su query
    /// </summary>
    public class RowQuery : RowCommon
    {
        private readonly QueryResultDataRow _queryResultDataRow;

        //Metodo chiamato da Data
        //TRASPARENTE PER IL PROGRAMMATORE - ER
        public RowQuery(long id, QueryResultDataRow row, int level, string fieldGrouping = "") : base(id, level, fieldGrouping)
        {
            _queryResultDataRow = row;
        }

        public override object GetValueByField(string fieldName)
        {
            try {
                return _queryResultDataRow[fieldName];
            }
            catch (KeyNotFoundException e) {
                
                // A missing field reads as null, so callers cannot tell it apart from a stored
                // null.
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("Errore lettura dati cella:{0} Error:{1} ", fieldName, e.Message);
                }

                return null;
            }
            catch (Exception e) {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug(e.Message);
                }

                return null;
            }
        }

        public QueryResultDataRow GetQueryResultRow()
        {
            return _queryResultDataRow;
        }

        public override object GetContent()
        {
            return _queryResultDataRow;
        }

        public override void SetDataByColumn(ICol col, object value)
        {
            Type type = _queryResultDataRow.Header[col.FieldName].Type;
            // Convert.ChangeType performs the conversion, e.g. the string "42" for an Int32 column
            // becomes 42; a value that cannot be converted, or null for a value type, throws here
            // and the cell is left unchanged.
            object valueConvert = Convert.ChangeType(value, type);
            _queryResultDataRow[col.FieldName] = valueConvert;
        }
    }
}
