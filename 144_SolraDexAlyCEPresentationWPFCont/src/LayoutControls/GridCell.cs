using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls
{
    /// <summary>
    /// In-place cell editor of ExtendedGridControl: editControl holds a LayoutItem with the
    /// editing control; the value shown when editing started is kept to restore it on Esc.
    /// </summary>
    public class GridCell : ContentControl
    {
        public ContentControl editControl;

        private object _initialValue;

        public GridCellMode Mode { get; set; }

        /// <summary>Enters edit mode and remembers the value being edited.</summary>
        public void BeginEdit(object value)
        {
            _initialValue = value;
            Mode = GridCellMode.Edit;
        }

        public object GetInitialValue()
        {
            return _initialValue;
        }

        public bool IsCombo()
        {
            var item = editControl != null ? editControl.Content as LayoutItem : null;
            return item != null && item.Content is ComboBoxEdit;
        }
    }
}
