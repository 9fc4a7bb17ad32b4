using DevExpress.Xpf.Grid;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls
{
    public partial class ExtendedGridControl
    {
        /// <summary>
        /// An editor opened on a cell: the row counts as accessed and the cell keeps the value it
        /// started from, which ExtendedGridControl_HiddenEditor puts back after Esc.
        /// </summary>
        private void ExtendedGridControl_ShownEditor(object sender, EditorEventArgs e)
        {
            _rowAccessed = true;
            var cell = e.Editor != null ? e.Editor.EditCore as GridCell : null;
            if (cell != null)
                cell.BeginEdit(e.Editor.EditValue);
        }
    }
}
