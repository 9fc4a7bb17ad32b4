using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Native;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.Core.Grid
{
    /// <summary>
    /// Grid base of Table and BizEntityReaderGrid: the view's row and cell events are handed to these
    /// overridable handlers, which accept every row as they stand.
    /// </summary>
    public class DataGrid : GridControl
    {
        public DataGrid()
        {
        }

        public DataGrid(IDataControlOriginationElement dataControlOriginationElement)
        {
        }

        protected virtual void ValidateRow(object sender, GridRowValidationEventArgs e)
        {
        }

        protected virtual void InitNewRow(object sender, InitNewRowEventArgs e)
        {
        }

        protected virtual void CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
        }

        protected virtual void RowUpdated(object sender, RowEventArgs e)
        {
        }

        protected virtual void FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
        }
    }
}
