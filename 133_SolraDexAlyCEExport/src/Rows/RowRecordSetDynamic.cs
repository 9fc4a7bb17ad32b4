/*
 * Row accessor over a live recordset. It records the bookmark of the current record when created
 * and moves the shared recordset back to that record before each read.
 */
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.Export.Rows
{
    public class RowRecordSetDynamic : IGetPropertyValue
    {
        public RowRecordSetDynamic(IRecordset recordSet)
        {
            Recordset = recordSet;
            CurrentBookMark = recordSet.Bookmark;
        }

        private IRecordset Recordset { get; set; }
        private object CurrentBookMark { get; set; }

        public object GetFieldValueByIndex(int indice)
        {
            // The same recordset object is shared by every row and moved by the enumerator.
            // Without this step, a row kept after MoveNext would read a later record.
            if (!CurrentBookMark.Equals(Recordset.Bookmark))
            {
                Recordset.Bookmark = CurrentBookMark;
            }

            return ((dynamic) Recordset.Fields[indice]).Value;
        }

        public object GetPropertyValue(string propertyName)
        {
            if (!CurrentBookMark.Equals(Recordset.Bookmark))
            {
                Recordset.Bookmark = CurrentBookMark;
            }

            return ((dynamic) Recordset.Fields[propertyName]).Value;
        }
    }
}
