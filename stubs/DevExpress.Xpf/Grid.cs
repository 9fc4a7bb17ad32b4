// Stand-in for DevExpress.Xpf.Grid (not served by any registry): the grid control, its table view and
// columns, with the properties, events and methods that 144 calls. It keeps the values it is given;
// it draws no grid (WPF does not run here).
using System;
using System.Collections;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using DevExpress.Utils;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;

namespace DevExpress.Xpf.Grid.Native
{
    public interface IDataControlOriginationElement
    {
    }
}

namespace DevExpress.Xpf.Grid
{
    public enum AutoFilterCondition { Default, Like, Equals, Contains }
    public enum FilterPopupMode { Default, List, CheckedList }
    public enum FixedStyle { None, Left, Right }
    public enum NewItemRowPosition { None, Top, Bottom }
    public enum ItemsSourceErrorInfoShowMode { None, Row, Cell, RowAndCell }

    public class DataControlDetailDescriptor : FrameworkContentElement
    {
    }

    public class GridColumnSortInfo
    {
        public string FieldName { get; set; }
    }

    public class GridColumnCollection : ObservableCollection<GridColumn>
    {
    }

    public abstract class DataControlBase : Control
    {
        public const int NewItemRowHandle = -2147483647;

        public static readonly DependencyProperty ItemsSourceProperty =
            DependencyProperty.Register("ItemsSource", typeof(object), typeof(DataControlBase));

        public static readonly DependencyProperty SelectedItemProperty =
            DependencyProperty.Register("SelectedItem", typeof(object), typeof(DataControlBase),
                new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, OnSelectedItemChanged));

        public object ItemsSource
        {
            get { return GetValue(ItemsSourceProperty); }
            set { SetValue(ItemsSourceProperty, value); }
        }

        public object SelectedItem
        {
            get { return GetValue(SelectedItemProperty); }
            set { SetValue(SelectedItemProperty, value); }
        }

        public event SelectedItemChangedEventHandler SelectedItemChanged;

        private static void OnSelectedItemChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var control = (DataControlBase)d;
            control.SelectedItemChanged?.Invoke(control, new SelectedItemChangedEventArgs(e.OldValue, e.NewValue));
        }
    }

    public class GridControl : DataControlBase
    {
        private GridViewBase _view;
        private GridColumn _currentColumn;

        public GridControl()
        {
            Columns = new GridColumnCollection();
            SortInfo = new ObservableCollection<GridColumnSortInfo>();
            View = new TableView();
        }

        public GridViewBase View
        {
            get { return _view; }
            set
            {
                _view = value;
                if (_view != null) _view.Grid = this;
            }
        }

        public GridColumnCollection Columns { get; private set; }

        public ObservableCollection<GridColumnSortInfo> SortInfo { get; private set; }

        public GridColumn CurrentColumn
        {
            get { return _currentColumn; }
            set
            {
                if (ReferenceEquals(_currentColumn, value)) return;
                var args = new CurrentColumnChangedEventArgs(_currentColumn, value);
                _currentColumn = value;
                CurrentColumnChanged?.Invoke(this, args);
            }
        }

        public event CustomColumnSortEventHandler CustomColumnSort;
        public event CurrentColumnChangedEventHandler CurrentColumnChanged;

        /// <summary>Writes the value into the focused row's item, at the column's field.</summary>
        public void SetFocusedRowCellValue(GridColumn column, object value)
        {
            var list = ItemsSource as IList;
            int handle = View != null ? View.FocusedRowHandle : -1;
            if (column == null || list == null || handle < 0 || handle >= list.Count) return;
            var prop = list[handle]?.GetType().GetProperty(column.FieldName ?? string.Empty);
            prop?.SetValue(list[handle], value, null);
        }

        public void ClearSorting()
        {
            SortInfo.Clear();
        }

        /// <summary>Lets a custom sort handler order two values (as the grid does when sorting).</summary>
        protected internal int? RaiseCustomColumnSort(GridColumn column, object value1, object value2)
        {
            if (CustomColumnSort == null) return null;
            var e = new CustomColumnSortEventArgs(column, value1, value2);
            CustomColumnSort(this, e);
            return e.Handled ? e.Result : (int?)null;
        }
    }

    public abstract class DataViewBase : Control
    {
        public GridControl Grid { get; internal set; }
        public bool ShowValidationAttributeErrors { get; set; } = true;
        public bool IsSynchronizedWithCurrentItem { get; set; }
        public bool AllowEditing { get; set; } = true;
        public int FocusedRowHandle { get; set; }
        public object FocusedRow { get; set; }
        public event CancelRoutedEventHandler BeforeLayoutRefresh;
    }

    public abstract class GridViewBase : DataViewBase
    {
        public bool ShowGroupPanel { get; set; } = true;
        public event EditorEventHandler HiddenEditor;
        public event EditorEventHandler ShownEditor;
        public event ShowingEditorEventHandler ShowingEditor;
        public event GridRowValidationEventHandler ValidateRow;
        public event InitNewRowEventHandler InitNewRow;
        public event CellValueChangedEventHandler CellValueChanged;
        public event RowEventHandler RowUpdated;
        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event EditorEventHandler EditorActivated;

        public void ShowEditor()
        {
        }
    }

    public class TableView : GridViewBase
    {
        public bool AllowBestFit { get; set; } = true;
        public bool AllowSorting { get; set; } = true;
        public bool AllowResizing { get; set; } = true;
        public bool ShowAutoFilterRow { get; set; }
        public bool AllowColumnMoving { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool AllowColumnFiltering { get; set; } = true;
        public bool ShowVerticalLines { get; set; } = true;
        public bool ShowHorizontalLines { get; set; } = true;
        public bool AllowHorizontalScrollingVirtualization { get; set; } = true;
        public bool AutoWidth { get; set; }
        public Style CellStyle { get; set; }
        public ItemsSourceErrorInfoShowMode ItemsSourceErrorInfoShowMode { get; set; }
        public NewItemRowPosition NewItemRowPosition { get; set; }
        public ObservableCollection<object> RowCellMenuCustomizations { get; } = new ObservableCollection<object>();

        /// <summary>Removes the row's item from the grid's list source.</summary>
        public void DeleteRow(int rowHandle)
        {
            var list = Grid?.ItemsSource as IList;
            if (list != null && rowHandle >= 0 && rowHandle < list.Count && !list.IsReadOnly && !list.IsFixedSize)
                list.RemoveAt(rowHandle);
        }
    }

    public class CellContentPresenter : ContentPresenter
    {
    }

    public class GridColumn : FrameworkContentElement
    {
        public string FieldName { get; set; }
        public object Header { get; set; }
        public BindingBase DisplayMemberBinding { get; set; }
        public DataTemplate DisplayTemplate { get; set; }
        public DataTemplate AutoFilterRowDisplayTemplate { get; set; }
        public BaseEditSettings EditSettings { get; set; }
        public DevExpress.XtraGrid.ColumnSortMode SortMode { get; set; }
        public bool ImmediateUpdateAutoFilter { get; set; } = true;
        public AutoFilterCondition AutoFilterCondition { get; set; }
        public bool TabStop { get; set; } = true;
        public bool Visible { get; set; } = true;
        public bool ReadOnly { get; set; }
        public double MinWidth { get; set; }
        public DefaultBoolean AllowEditing { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowBestFit { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowResizing { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowGrouping { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowColumnFiltering { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowMoving { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowSorting { get; set; } = DefaultBoolean.Default;
        public FilterPopupMode FilterPopupMode { get; set; }
        public FixedStyle Fixed { get; set; }

        public event GridCellValidationEventHandler Validate;
    }

    public class SelectedItemChangedEventArgs : RoutedEventArgs
    {
        public SelectedItemChangedEventArgs(object oldItem, object newItem)
        {
            OldItem = oldItem;
            NewItem = newItem;
        }

        public object OldItem { get; private set; }
        public object NewItem { get; private set; }
    }

    public delegate void SelectedItemChangedEventHandler(object sender, SelectedItemChangedEventArgs e);

    public class CurrentColumnChangedEventArgs : RoutedEventArgs
    {
        public CurrentColumnChangedEventArgs(GridColumn oldColumn, GridColumn newColumn)
        {
            OldColumn = oldColumn;
            NewColumn = newColumn;
        }

        public GridColumn OldColumn { get; private set; }
        public GridColumn NewColumn { get; private set; }
    }

    public delegate void CurrentColumnChangedEventHandler(object sender, CurrentColumnChangedEventArgs e);

    public class CustomColumnSortEventArgs : EventArgs
    {
        public CustomColumnSortEventArgs(GridColumn column, object value1, object value2)
        {
            Column = column;
            Value1 = value1;
            Value2 = value2;
        }

        public GridColumn Column { get; private set; }
        public object Value1 { get; private set; }
        public object Value2 { get; private set; }
        public int Result { get; set; }
        public bool Handled { get; set; }
    }

    public delegate void CustomColumnSortEventHandler(object sender, CustomColumnSortEventArgs e);

    public class EditorEventArgs : RoutedEventArgs
    {
        public EditorEventArgs(BaseEdit editor)
        {
            Editor = editor;
        }

        public BaseEdit Editor { get; private set; }
    }

    public delegate void EditorEventHandler(object sender, EditorEventArgs e);

    public class RowEventArgs : RoutedEventArgs
    {
        public int RowHandle { get; set; }
        public object Row { get; set; }
    }

    public delegate void RowEventHandler(object sender, RowEventArgs e);

    public class ShowingEditorEventArgs : RowEventArgs
    {
        public GridColumn Column { get; set; }
        public bool Cancel { get; set; }
    }

    public delegate void ShowingEditorEventHandler(object sender, ShowingEditorEventArgs e);

    public class InitNewRowEventArgs : RoutedEventArgs
    {
        public int RowHandle { get; set; }
    }

    public delegate void InitNewRowEventHandler(object sender, InitNewRowEventArgs e);

    public class CellValueChangedEventArgs : RowEventArgs
    {
        public GridColumn Column { get; set; }
        public object Value { get; set; }
        public object OldValue { get; set; }
    }

    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

    public class FocusedRowChangedEventArgs : RoutedEventArgs
    {
        public object OldRow { get; set; }
        public object NewRow { get; set; }
    }

    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class GridRowValidationEventArgs : RowEventArgs
    {
        public bool IsValid { get; set; } = true;
        public object ErrorContent { get; set; }
    }

    public delegate void GridRowValidationEventHandler(object sender, GridRowValidationEventArgs e);

    public class GridCellValidationEventArgs : GridRowValidationEventArgs
    {
        public GridColumn Column { get; set; }
        public object Value { get; set; }
        public DevExpress.XtraEditors.DXErrorProvider.ErrorType ErrorType { get; set; }
    }

    public delegate void GridCellValidationEventHandler(object sender, GridCellValidationEventArgs e);
}
