using System.Collections.Generic;
using SolraDex.AlyCE.Export.Fields;
using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.Export.Rows;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Shared;
using IField = SolraDex.AlyCE.Export.Interface.IField;

namespace SolraDex.AlyCE.Export.Content
{
    /// <summary>
    /// Live content: rows are read by moving a cloned cursor, so iterating does not move the
    /// caller's recordset.
    /// </summary>
    public class RecordSetDynamic : IContent
    {
        public RecordSetDynamic(IRecordset recordSet)
        {
            // The clone gives this content its own cursor position over the same data.
            Recordset = recordSet.Clone();
        }

        protected IRecordset Recordset { get; private set; }

        /// <summary>
        ///     Interfaccia per leggere i dati. Di default fà uno spostamento del recordset al corrente di ogni riga
        /// </summary>
        public virtual IEnumerable<IGetPropertyValue> Data
        {
            get
            {
                // Every enumeration restarts from the first record; an empty recordset yields no
                // rows.
                Recordset.MoveFirst();
                while (Recordset.EOF == false)
                {
                    // Each row captures the bookmark at this point, so it stays readable after
                    // MoveNext.
                    yield return new RowRecordSetDynamic(Recordset);
                    Recordset.MoveNext();
                }
            }
        }

        private IList<IField> _field;

        /// <summary>
        /// Built once on first access and cached; a later change to the recordset's fields is not
        /// picked up unless _field is reset.
        /// </summary>
        public IEnumerable<IField> Fields
        {
            get
            {
                if (_field == null)
                {
                    // Recordset Net che implementa l'indicizzatore generico
                    var fields = Recordset.Fields;

                    IList<IField> flist = new List<IField>();

                    #region caricamento dei field dalla collezione nativa in una comodo spazio .net puro

                    // Stè qua problemi nel caso di recordset clonato con proprietà modificate...
                    // in pratica, se ottengo i field dal recordset clonato si perde il legame
                    // tra i campi nuovi ed il recordset
                    // IN PRATICA, PER RESETTARE LA COLLEZIONE _FIELD si deve invalidare manualmente
                    // la proprietà
                    foreach (var field in fields)
                    {
                        // Each native field is wrapped once so the exporter reads it through the
                        // .NET interface.
                        var rsField = new FieldRecordSetDynamic(COMWrapper.Wrap<Interop.IField>(field));
                        flist.Add(rsField);
                    }
                    _field = flist;

                    #endregion
                }
                return _field;
            }
        }
    }
}
