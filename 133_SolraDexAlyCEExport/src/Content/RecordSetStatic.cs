/*
 * Takes a snapshot of the recordset when constructed: all values go into one array through
 * GetRows, along with the row count, the column count and a field list that is built once. After
 * that, Data walks only the snapshot and never touches the recordset, so it can be enumerated
 * again. Each column is described by a positional field whose name is its index, which matches how
 * RowRecordSetStatic looks up values.
 */
using SolraDex.AlyCE.Export.Fields;
using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.Export.Rows;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Shared;
using System.Collections.Generic;
using IField = SolraDex.AlyCE.Export.Interface.IField;

namespace SolraDex.AlyCE.Export.Content
{
    /// <summary>
    ///     Rappresentazione d'un recordset 'statico' dove i dati e i field sono stati clonati in un ValueItemCollection per
    ///     accedere ai dati velocemente
    /// </summary>
    public class RecordSetStatic : IContent
    {
        private readonly long _righe;
        private readonly int _colonne;
        /// <summary>
        /// Two-dimensional array read as GetValue(column, row), so the first index is the field and
        /// the second is the record.
        /// </summary>
        private readonly System.Array _allRows;

        public RecordSetStatic(IRecordset recordSet)
        {
            _allRows = (System.Array) recordSet.GetRows();
            _righe = recordSet.RecordCount;
            _colonne = recordSet.Fields.Count;
            SetFields(recordSet);
        }

        public IEnumerable<IGetPropertyValue> Data
        {
            get
            {
                // Each enumeration builds new row arrays. For 3 columns, row y becomes {
                // _allRows[0,y], _allRows[1,y], _allRows[2,y] }.
                for (var y = 0; y < _righe; y++)
                {
                    var oggetto = new object[_colonne];

                    for (var x = 0; x < _colonne; x++)
                    {
                        oggetto[x] = _allRows.GetValue(x, y);
                    }

                    yield return new RowRecordSetStatic(oggetto);
                }
            }
        }

        private IEnumerable<IField> _field;

        public IEnumerable<IField> Fields
        {
            get { return _field; }
        }

        /// <summary>
        /// Field positions follow the order in which the Fields collection is enumerated. That
        /// position becomes the column index used to read each row array.
        /// </summary>
        private void SetFields(IRecordset recordset)
        {
            if (_field == null)
            {
                // Recordset Net che implementa l'indicizzatore generico
                var fields = recordset.Fields;

                IList<IField> flist = new List<IField>();
                var indice = 0;

                #region caricamento dei field dalla collezione nativa in una comodo spazio .net puro

                foreach (var field in fields)
                {
                    // For example, the third field gets indice 2, so its PropertyName is "2" and
                    // each row returns its element at index 2 for it.
                    var rsField = new FieldRecordSetStatic(COMWrapper.Wrap<Interop.IField>(field), indice);
                    flist.Add(rsField);
                    indice++;
                }
                _field = flist;

                #endregion
            }
        }
    }
}
