/*
 * Extends the grid so its look and behaviour can be set through bool dependency properties and so
 * it binds to a data context: ItemsSource binds to the context's Value and SelectedItem to its
 * CurrentItem. Setup is split by lifecycle. OnInitialized adds the bindings and view hooks, and
 * the first Loaded event configures every column, the cell style, the scroll viewer and the
 * context-menu items. String columns sort by an ordinal, character-by-character comparison.
 * Private flags carry state between focus, editor, scroll, selection and layout events, each set
 * in one handler and consumed once in another; for example, focus entering an empty list makes the
 * next layout pass pick the first tab-stop column.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Threading;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Native;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;


namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls
{
    public partial class ExtendedGridControl : GridControl
    {
        #region ControlStyle

        bool _closingEditorAfterEscButton = false;
        /// <summary>
        /// Raised by a selection change that follows the removal of temporary items, and lowered
        /// again by a mouse press or by focus entering an empty list.
        /// </summary>
        private bool _justRemovedElement = false;
        /// <summary>
        /// While set, a vertical scroll clears the current column; the next current-column change
        /// lowers it.
        /// </summary>
        private bool _reportedError = false;
        private bool _resetFocusToCell = false;
        private bool _selectFirstCellOnLayoutRefresh = false;
        private bool _canDeleteOnLastTab = true;

        private bool _removingTemporaryItems = false;

        private bool _showingGridMenu = false;

        private bool _rowAccessed = false;

        /// <summary>
        /// Set when keyboard focus enters from outside while the source is empty; the next
        /// LayoutUpdated consumes it.
        /// </summary>
        private bool _rowAutoInserted = false;

        private bool _fixingScrolling = false;

        private DevExpress.Xpf.Grid.GridColumn _gridColumnToSelect = null;

        /// <summary>
        /// These bool properties default to true, and most callbacks copy the new value onto the
        /// view cast as TableView, but only while View is non-null. A value set before a view
        /// exists stays only in the dependency property, and View_Loaded re-applies just
        /// AutoFilterRowVisible. Callbacks run only on real changes, so a property left at true
        /// never touches the view.
        /// </summary>
        public static readonly DependencyProperty ShowHorizontalLinesProperty = DependencyProperty.Register("ShowHorizontalLines", typeof(bool), typeof(ExtendedGridControl), new PropertyMetadata(true, ExtendedGridControl_onShowHorizontalLinesChanged));
        public bool ShowHorizontalLines
        {
            get { return (bool)GetValue(ShowHorizontalLinesProperty); }
            set { SetValue(ShowHorizontalLinesProperty, value); }
        }

        public static readonly DependencyProperty IsVisibleProperty = DependencyProperty.Register("IsVisible", typeof(bool), typeof(ExtendedGridControl), new PropertyMetadata(true, ExtendedGridControl_onIsVisibleChanged));
        public bool IsVisible
        {
            get { return (bool)GetValue(IsVisibleProperty); }
            set { SetValue(IsVisibleProperty, value); }
        }

        public static readonly DependencyProperty ShowVerticalLinesProperty = DependencyProperty.Register("ShowVerticalLines", typeof(bool), typeof(ExtendedGridControl), new PropertyMetadata(true, ExtendedGridControl_onShowVerticalLinesChanged));
        public bool ShowVerticalLines
        {
            get { return (bool)GetValue(ShowVerticalLinesProperty); }
            set { SetValue(ShowVerticalLinesProperty, value); }
        }

        public static readonly DependencyProperty ShowIndicatorProperty = DependencyProperty.Register("ShowIndicator", typeof(bool), typeof(ExtendedGridControl), new PropertyMetadata(true, ExtendedGridControl_onShowIndicatorChanged));
        public bool ShowIndicator
        {
            get { return (bool)GetValue(ShowIndicatorProperty); }
            set { SetValue(ShowIndicatorProperty, value); }
        }

        public static readonly DependencyProperty AllowFilteringProperty = DependencyProperty.Register("AllowFiltering", typeof(bool), typeof(ExtendedGridControl), new PropertyMetadata(true, ExtendedGridControl_onAllowFilteringChanged));
        public bool AllowFiltering
        {
            get { return (bool)GetValue(AllowFilteringProperty); }
            set { SetValue(AllowFilteringProperty, value); }
        }

        public static readonly DependencyProperty AllowColumnMovingProperty = DependencyProperty.Register("AllowColumnMoving", typeof(bool), typeof(ExtendedGridControl), new PropertyMetadata(true, ExtendedGridControl_onAllowColumnMovingChanged));
        public bool AllowColumnMoving
        {
            get { return (bool)GetValue(AllowColumnMovingProperty); }
            set { SetValue(AllowColumnMovingProperty, value); }
        }

        public static readonly DependencyProperty AutoFilterRowVisibleProperty = DependencyProperty.Register("AutoFilterRowVisible", typeof(bool), typeof(ExtendedGridControl), new PropertyMetadata(true, ExtendedGridControl_onAutoFilterRowVisibleChanged));
        public bool AutoFilterRowVisible
        {
            get { return (bool)GetValue(AutoFilterRowVisibleProperty); }
            set { SetValue(AutoFilterRowVisibleProperty, value); }
        }

        public static readonly DependencyProperty AllowResizingProperty = DependencyProperty.Register("AllowResizing", typeof(bool), typeof(ExtendedGridControl), new PropertyMetadata(true, ExtendedGridControl_onAllowResizingChanged));
        public bool AllowResizing
        {
            get { return (bool)GetValue(AllowResizingProperty); }
            set { SetValue(AllowResizingProperty, value); }
        }

        public static readonly DependencyProperty AllowSortingProperty = DependencyProperty.Register("AllowSorting", typeof(bool), typeof(ExtendedGridControl), new PropertyMetadata(true, ExtendedGridControl_onAllowSortingChanged));
        public bool AllowSorting
        {
            get { return (bool)GetValue(AllowSortingProperty); }
            set { SetValue(AllowSortingProperty, value); }
        }

        public static readonly DependencyProperty AllowBestFitProperty = DependencyProperty.Register("AllowBestFit", typeof(bool), typeof(ExtendedGridControl), new PropertyMetadata(true, ExtendedGridControl_onAllowBestFitChanged));
        public bool AllowBestFit
        {
            get { return (bool)GetValue(AllowBestFitProperty); }
            set { SetValue(AllowBestFitProperty, value); }
        }

        private static void ExtendedGridControl_onAllowBestFitChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ExtendedGridControl control = d as ExtendedGridControl;

            if (control.View != null)
                (control.View as TableView).AllowBestFit = (bool)e.NewValue;
        }

        private static void ExtendedGridControl_onIsVisibleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ExtendedGridControl control = d as ExtendedGridControl;

            if (control.View != null)
            {
                // Maps onto the control's own Visibility, not the view's; false gives Collapsed,
                // so the grid also gives up its layout space.
                if ((bool)e.NewValue)
                    control.Visibility = Visibility.Visible;
                else
                    control.Visibility = Visibility.Collapsed;
            }
        }

        private static void ExtendedGridControl_onAllowSortingChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ExtendedGridControl control = d as ExtendedGridControl;

            if (control.View != null)
                (control.View as TableView).AllowSorting = (bool)e.NewValue;
        }

        private static void ExtendedGridControl_onAllowResizingChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ExtendedGridControl control = d as ExtendedGridControl;

            if (control.View != null)
                (control.View as TableView).AllowResizing = (bool)e.NewValue;
        }

        private static void ExtendedGridControl_onAutoFilterRowVisibleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ExtendedGridControl control = d as ExtendedGridControl;

            if (control.View != null)
                (control.View as TableView).ShowAutoFilterRow = (bool)e.NewValue;
        }

        private static void ExtendedGridControl_onAllowColumnMovingChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ExtendedGridControl control = d as ExtendedGridControl;

            if (control.View != null)
                (control.View as TableView).AllowColumnMoving = (bool)e.NewValue;
        }

        private static void ExtendedGridControl_onShowIndicatorChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ExtendedGridControl control = d as ExtendedGridControl;

            if (control.View != null)
                (control.View as TableView).ShowIndicator = (bool)e.NewValue;

        }

        private static void ExtendedGridControl_onAllowFilteringChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ExtendedGridControl control = d as ExtendedGridControl;

            if (control.View != null)
                (control.View as TableView).AllowColumnFiltering = (bool)e.NewValue;
        }

        private static void ExtendedGridControl_onShowVerticalLinesChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ExtendedGridControl control = d as ExtendedGridControl;

            if (control.View != null)
                (control.View as TableView).ShowVerticalLines = (bool)e.NewValue;

        }

        private static void ExtendedGridControl_onShowHorizontalLinesChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ExtendedGridControl control = d as ExtendedGridControl;

            if (control.View != null)
                (control.View as TableView).ShowHorizontalLines = (bool)e.NewValue;

        }

        public ExtendedGridControl()
            : base()
        {
            // Loaded removes itself on its first run, so View_Loaded configures each instance
            // once.
            this.Loaded += View_Loaded;
            this.CustomColumnSort += new CustomColumnSortEventHandler(ExtendedGridControl_CustomColumnSort);
            this.PreviewGotKeyboardFocus += new KeyboardFocusChangedEventHandler(ExtendedGridControl_PreviewGotKeyboardFocus);
            this.MouseDown += new MouseButtonEventHandler(ExtendedGridControl_MouseDown);
            this.SortInfo.CollectionChanged += new NotifyCollectionChangedEventHandler(SortInfo_CollectionChanged);
        }

        protected override void OnInitialized(EventArgs e)
        {
            base.OnInitialized(e);

            this.DataContextChanged += ExtendedGridControl_DataContextChanged;

            this.PreviewKeyDown += GridControl_PreviewKeyDown;
            this.SelectedItemChanged += GridControl_SelectedItemChanged;
            // Both paths are relative to the DataContext, so the context must expose a Value
            // collection and a CurrentItem property; a new DataContext rebinds both.
            this.SetBinding(DataControlBase.ItemsSourceProperty, "Value");
            this.SetBinding(DataControlBase.SelectedItemProperty, "CurrentItem");
            // Keeps the focused row and the collection view's current item in step. View is
            // dereferenced here, so a view must already be assigned when initialisation ends.
            View.IsSynchronizedWithCurrentItem = true;
            View.PreviewLostKeyboardFocus += new KeyboardFocusChangedEventHandler(TableView_PreviewLostKeyboardFocus);
        }

        private void View_Loaded(object sender, RoutedEventArgs e)
        {
            // Unsubscribing first makes the setup one-shot; otherwise re-adding the grid to the
            // tree would wrap the cell style again and stack duplicate handlers.
            this.Loaded -= View_Loaded;
            View.LayoutUpdated += View_LayoutUpdated;


            // Each column is cast to this namespace's GridColumn subclass, so every column must be
            // that type. Custom sort mode sends all sorting through
            // ExtendedGridControl_CustomColumnSort. The filter row matches substrings and does not
            // update as each key is typed. Any EditSettings set in markup are replaced by a plain
            // text editor.
            foreach (GridColumn c in Columns)
            {
                c.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom;
                c.ImmediateUpdateAutoFilter = false;
                c.AutoFilterCondition = AutoFilterCondition.Contains;
                c.AutoFilterRowDisplayTemplate = c.DisplayTemplate;
                c.EditSettings = new TextEditSettings();

            }

            // The new style is based on the existing CellStyle so its setters still apply, and it
            // takes cells out of the tab order. The settings that follow are applied at load: the
            // auto-filter row follows AutoFilterRowVisible, and the group panel is
            // hidden.
            Style cellStyle = new Style(typeof(CellContentPresenter), (View as TableView).CellStyle);

            cellStyle.Setters.Add(new Setter(Control.IsTabStopProperty, false));

            (View as TableView).CellStyle = cellStyle;

            (View as TableView).IsTabStop = false;

            (View as TableView).AllowHorizontalScrollingVirtualization = false;

            (View as TableView).ShowAutoFilterRow = AutoFilterRowVisible;

            (View as GridViewBase).ShowGroupPanel = false;

            View.BeforeLayoutRefresh += View_BeforeLayoutRefresh;

            (View as TableView).ItemsSourceErrorInfoShowMode = ItemsSourceErrorInfoShowMode.RowAndCell;

            // GetScrollViewer walks the view's visual tree on each call; if it finds nothing yet,
            // scrolling is never observed. Non-focusable keeps focus from landing on the scroll
            // container.
            if (GetScrollViewer(View) != null)
            {
                GetScrollViewer(View).ScrollChanged += new ScrollChangedEventHandler(ExtendedGridControl_ScrollChanged);
                GetScrollViewer(View).Focusable = false;
            }

            (View as GridViewBase).HiddenEditor += new EditorEventHandler(ExtendedGridControl_HiddenEditor);
            (View as GridViewBase).ShownEditor += new EditorEventHandler(ExtendedGridControl_ShownEditor);
            this.CurrentColumnChanged += new CurrentColumnChangedEventHandler(ExtendedGridControl_CurrentColumnChanged);

            // Items are matched by exact header text, so a renamed header loses its action, and
            // every item must be a MenuItem because the loop casts to it. PreviewMouseDown runs
            // the action on press, before the item's own click handling.
            if (this.ContextMenu != null)
            {
                foreach (MenuItem m in this.ContextMenu.Items)
                {
                    if (m.Header.ToString() == "Elimina Riga")
                        m.PreviewMouseDown += DeleteMenuItem_Click;
                    else if (m.Header.ToString() == "Ripristina Ordinamento")
                        m.PreviewMouseDown += ResetOrderMenuItem_Click;
                    else if (m.Header.ToString() == "Aggiungi Riga" ||
                        m.Header.ToString() == "Inserisci Riga")
                        m.PreviewMouseDown += AddInsertRowMenuItem_Click;
                }
            }
        }

        private void SortInfo_CollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
        }

        /// <summary>
        /// Compares with char.CompareTo, which is ordinal and case-sensitive: 'A' sorts before 'a',
        /// and 'é' after 'z'. Only Value1's type is tested; when it isn't a string the event stays
        /// unhandled and the grid's own comparison applies. Convert.ToString turns a null Value2
        /// into an empty string.
        /// </summary>
        void ExtendedGridControl_CustomColumnSort(object sender, CustomColumnSortEventArgs e)
        {
            if (e.Value1 is string)
            {
                string t1, t2;

                t1 = Convert.ToString(e.Value1);
                t2 = Convert.ToString(e.Value2);

                char char1, char2;

                // An empty string contributes '\0', which precedes every other character, so empty
                // values come first in ascending order.
                if (t1.Length > 0)
                {
                    char1 = t1[0];
                }
                else
                    char1 = '\0';

                if (t2.Length > 0)
                {
                    char2 = t2[0];
                }
                else
                    char2 = '\0';

                // CompareTo gives a signed difference, not only -1 or 1; "abc" against "abd" stops
                // at index 2 with 'c' before 'd', giving a negative result.
                e.Result = char1.CompareTo(char2);

                int i = 1;

                while (e.Result == 0 && i < t1.Length && i < t2.Length)
                {
                    char1 = t1[i];
                    char2 = t2[i];

                    e.Result = char1.CompareTo(char2);

                    i++;
                }


                // If the common prefix is equal, the shorter string sorts first: "ab" against
                // "abc" matches through index 1, then lengths 2 and 3 give -1.
                if (e.Result == 0 && t1.Length != t2.Length)
                {
                    if (t1.Length > t2.Length)
                        e.Result = 1;
                    else
                        e.Result = -1;
                }
                // Without Handled the grid ignores e.Result and uses its own ordering.
                e.Handled = true;
            }


        }

        private void ExtendedGridControl_MouseDown(object sender, MouseButtonEventArgs e)
        {
            _justRemovedElement = false;
        }

        private void GridControl_PreviewKeyDown(object sender, KeyEventArgs e)
        {
        }

        private void ExtendedGridControl_PreviewGotKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            // A null or non-enumerable source never counts as empty.
            // The flag is set only when focus enters from outside while the list is empty.
            if ((ItemsSource is IEnumerable && !((IEnumerable)ItemsSource).Cast<object>().Any())
                && !IsKeyboardFocusWithin)
            {

                // View_LayoutUpdated then moves the current column to the first tab-stop column.
                _rowAutoInserted = true;

                _justRemovedElement = false;
            }
        }


        /// <summary>
        /// Clears the selection, climbs to the nearest FlatPanel ancestor, and focuses the first
        /// control there whose TabIndex is at least index, retrying from 0 if none qualifies. The
        /// grid must sit inside a FlatPanel, because the climb has no stop at the root.
        /// </summary>
        private void GetNextControlToFocus(int index)
        {
            SelectedItem = null;

            DependencyObject d;

            DependencyObject parent = this;

            do
            {
                d = parent;
                parent = VisualTreeHelper.GetParent(d);
            } while (!(parent is FlatPanel));


            if (!SelectFirstFocusableItem(parent, index))
                SelectFirstFocusableItem(parent, 0);
        }

        /// <summary>
        /// Searches depth-first in visual-child order and stops at the first focusable Control with
        /// an explicit TabIndex of at least minIndex; controls left at Int32.MaxValue never match.
        /// Tree order wins over the lowest TabIndex: with minIndex 2 and children at 7 then 3, the
        /// 7 gets focus.
        /// </summary>
        private bool SelectFirstFocusableItem(DependencyObject parent, int minIndex)
        {
            bool found = false;

            if (parent is IInputElement && parent is Control &&
                (parent as Control).TabIndex < Int32.MaxValue &&
                (parent as Control).TabIndex >= minIndex &&
                 (parent as Control).Focusable)
            {
                // Focus is posted to the dispatcher, so it applies after the current input event;
                // true only means a target was queued.
                Dispatcher.InvokeAsync(() => Keyboard.Focus(parent as IInputElement));
                return true;
            }
            else
            {
                int count = VisualTreeHelper.GetChildrenCount(parent);
                for (int i = 0; i < count && !found; i++)
                {
                    DependencyObject child = VisualTreeHelper.GetChild(parent, i);
                    found = SelectFirstFocusableItem(child, minIndex);
                    if (found)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        private void TableView_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {

            if ((e.Source is TableView) && SelectedItem != null)
            {
                bool isFocusCompletelyOutsideOfCurrentGridControl = false;



                for (DependencyObject d = e.NewFocus as DependencyObject; d != null; d = VisualTreeHelper.GetParent(d))
                {

                    if (d is TableView)
                    {
                        isFocusCompletelyOutsideOfCurrentGridControl = true;
                        break;
                    }
                }
            }

        }

        /// <summary>
        /// LayoutUpdated fires after every layout pass, so each flag makes the selection one-shot.
        /// _rowAutoInserted is tested first, and if both are set the other waits for a later pass.
        /// FirstOrDefault yields null when no column has TabStop, which clears the current column.
        /// </summary>
        private void View_LayoutUpdated(object sender, EventArgs e)
        {
            if (_rowAutoInserted)
            {
                CurrentColumn = Columns.FirstOrDefault(X => X.TabStop == true);

                _rowAutoInserted = false;
            }
            else if (_selectFirstCellOnLayoutRefresh)
            {
                CurrentColumn = Columns.FirstOrDefault(X => X.TabStop == true);

                _selectFirstCellOnLayoutRefresh = false;
            }
        }

        private void AddInsertRowMenuItem_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
        }

        private void DeleteMenuItem_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            if (ShowDeleteMessage() == MessageBoxResult.Yes)
            {
            }

        }

        private void ResetOrderMenuItem_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            ClearSorting();
        }

        /// <summary>
        /// Runs each time a cell editor closes, skipping the row whose handle is -999997. With
        /// _closingEditorAfterEscButton set it writes back the cell's initial value; otherwise it
        /// reopens the editor when the inner control is a ComboBoxEdit. Both paths cast EditCore to
        /// GridCell, so each editor here must be hosted by that type.
        /// </summary>
        private void ExtendedGridControl_HiddenEditor(object sender, EditorEventArgs e)
        {
            _rowAccessed = false;
            if (_closingEditorAfterEscButton && !(View.FocusedRowHandle == -999997))
            {
                if (((GridCell)e.Editor.EditCore).Mode == GridCellMode.Edit)
                {
                    object oldValue = ((GridCell)e.Editor.EditCore).GetInitialValue();

                    // Uncheck flag for automatic canceled changes via ESC command and set the old value manually.
                    _closingEditorAfterEscButton = false;
                    if (e.Editor.EditCore is DatePicker)
                        SetFocusedRowCellValue((GridColumn)CurrentColumn, DateTime.Parse(oldValue.ToString()));

                    if (!((GridCell)e.Editor.EditCore).IsCombo())
                    {
                        SetFocusedRowCellValue((GridColumn)CurrentColumn, oldValue);
                    }
                }
            }
            else if (View.FocusedRowHandle != -999997
                && ((GridCell)e.Editor.EditCore).editControl != null)
            {
                // The editor's content must be a LayoutItem wrapping a Control, or these casts
                // throw.
                Control control = (Control)((LayoutItem)((GridCell)e.Editor.EditCore).editControl.Content).Content;

                if (control is ComboBoxEdit)
                {
                    (View as TableView).ShowEditor();
                }
            }
        }

        private void ExtendedGridControl_ScrollChanged(object sender, ScrollChangedEventArgs e)
        {
            // If clearing the column raises CurrentColumnChanged, that handler lowers
            // _reportedError, so only the first such scroll acts.
            if (_reportedError)
            {
                if (e.VerticalChange != 0)
                    CurrentColumn = null;
            }

            if (_fixingScrolling)
            {
            }
        }


        private void ExtendedGridControl_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            _rowAccessed = false;
            if (_reportedError)
            {
                // Lowered before the call, so a column change made inside it does not repeat it.
                _reportedError = false;
                GetFirstErrorCellAndMove();
            }

            if (_fixingScrolling)
            {
                e.Handled = true;

                _fixingScrolling = false;
            }

        }

        private void View_BeforeLayoutRefresh(object sender, DevExpress.Xpf.Core.CancelRoutedEventArgs e)
        {
        }

        /// <summary>
        /// True when _resetFocusToCell is set or Down, Up, PageDown (Key.Next) or PageUp
        /// (Key.Prior) is held; it reads live keyboard state, not a particular event.
        /// </summary>
        private bool CheckKeysDown()
        {
            bool keysDown = _resetFocusToCell;

            keysDown |= Keyboard.IsKeyDown(Key.Down);
            keysDown |= Keyboard.IsKeyDown(Key.Up);
            keysDown |= Keyboard.IsKeyDown(Key.Next);
            keysDown |= Keyboard.IsKeyDown(Key.Prior);


            return keysDown;
        }


        /// <summary>
        /// Returns the first ScrollViewer that VisualTreeEnumerator yields, or null when the
        /// template has produced none.
        /// </summary>
        private static ScrollViewer GetScrollViewer(DependencyObject view)
        {
            var enumerator = new VisualTreeEnumerator(view);
            while (enumerator.MoveNext())
            {
                if (enumerator.Current is ScrollViewer)
                {
                    return enumerator.Current as ScrollViewer;
                }
            }
            return null;
        }

        private void GetFirstErrorCellAndMove()
        {
        }

        void ExtendedGridControl_DataContextChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
        }

        private MessageBoxResult ShowDeleteMessage()
        {
            _showingGridMenu = true;

            MessageBoxResult result = MessageBox.Show("Sicuro di voler eliminare la riga selezionata?",
                          "Attenzione",
                          MessageBoxButton.YesNo);

            return result;
        }

        /// <summary>
        /// Turns _removingTemporaryItems into _justRemovedElement, so that state lasts past the
        /// removal until a mouse press or focus entry clears it. Every selection change re-arms
        /// _canDeleteOnLastTab and clears _rowAccessed.
        /// </summary>
        private void GridControl_SelectedItemChanged(object sender, SelectedItemChangedEventArgs e)
        {
            if (_removingTemporaryItems)
            {
                _removingTemporaryItems = false;
                _justRemovedElement = true;
            }
            _rowAccessed = false;
            _canDeleteOnLastTab = true;
        }

        #endregion
    }
}
