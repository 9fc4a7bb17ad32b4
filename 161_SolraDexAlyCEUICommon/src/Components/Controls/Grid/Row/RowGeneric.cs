using System.Collections;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row
{
    /// <summary>
    ///     WR180138 : Implementazione generica di un riga della griglia
    /// </summary>
    public class RowGeneric : RowCommon
    {
        /// <summary>
        ///     WR180138 : Map dati riga
        ///     key: nome campo
        ///     value: valore
        /// </summary>
        public IDictionary Riga { get; private set; }

        //metodo chiamato da DataCommon
        //trasparente per il programmatore - er180196
        public RowGeneric(long id, IDictionary riga, int level, string fieldGrouping = "")
            : base(id, level, fieldGrouping)
        {
            // The dictionary is kept as passed, not copied, so edits made through the grid show up
            // in the caller's map and the reverse.
            Riga = riga;
        }

        public override object GetValueByField(string fieldName)
        {
            // Uses the non-generic dictionary indexer, so a missing field name gives null rather
            // than an exception on the usual Hashtable-style implementations.
            return Riga[fieldName];
        }

        public IDictionary GetCells()
        {
            return Riga;
        }

        public override void SetDataByColumn(ICol col, object value)
        {
            // Adds the field when the key is absent, otherwise overwrites it.
            Riga[col.FieldName] = value;
        }

        public override object GetContent()
        {
            return Riga;
        }
    }
}
