/*
 * Table extends the project's DataGrid and drives its DevExpress TableView through dependency
 * properties. AllowRowAdding shows or hides the new-item row at the top of the view.
 * AllowRowRemoving enables the row-cell menu item tagged "deleteRowItem" and lets the Delete key
 * remove the focused row after a Yes/No prompt. Setting CustomItemsSource applies both flags to
 * the view again, and setting BizPropName calls InitAllEvents, which attaches the view's editing,
 * key, validation, update and focus handlers. The change callbacks cast View to TableView, so the
 * view must be a TableView when they run.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using SolraDex.AlyCE.Presentation.WPF.Controls.Core.Grid;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Bars;

namespace SolraDex.AlyCE.Presentation.WPF.Controls
{
    public class Table : Core.Grid.DataGrid
    {
        #region DependencyProperty
        /// <summary>
        /// Its change callback is the path that attaches the view's handlers. WPF raises it only
        /// when the value actually differs, so assigning the same name again attaches nothing new.
        /// </summary>
        public static readonly DependencyProperty BizPropNameProperty = DependencyProperty.Register(
            "BizPropName",
            typeof(string),
            typeof(Table),
            new PropertyMetadata(OnBizPropNameChanged));
        public static readonly DependencyProperty CustomColumnsSourceProperty = DependencyProperty.Register(
            "CustomColumnsSource",
            typeof(IEnumerable),
            typeof(Table),
            new PropertyMetadata(OnColumnsChanged));

        public static readonly DependencyProperty ColumnTemplateSelectorProperty = DependencyProperty.Register(
            "ColumnTemplateSelector",
            typeof(DataTemplateSelector),
            typeof(Table),
            new PropertyMetadata(OnColumnsChanged));

        /// <summary>
        /// Registered as IEnumerable, but the change callback ignores the new collection. It only
        /// re-applies AllowRowRemoving and AllowRowAdding to the view, which keeps the delete item
        /// and the new-item row in step after the data is replaced.
        /// </summary>
        public static readonly DependencyProperty CustomItemsSourceProperty =
            DependencyProperty.Register(
            "CustomItemsSource",
            typeof(IEnumerable),
            typeof(Table),
                new PropertyMetadata(OnCustomItemsSourceChanged));
        public static readonly DependencyProperty AllowRowRemovingProperty = DependencyProperty.Register(
            "AllowRowRemoving",
            typeof(bool),
            typeof(Table),
            new PropertyMetadata(OnAllowRowRemovingChanged));
        /// <summary>
        /// A value type registered without a default, so it starts as false. Callbacks run only on
        /// a change, so the view's NewItemRowPosition is left as it is until this property first
        /// becomes true or CustomItemsSource changes.
        /// </summary>
        public static readonly DependencyProperty AllowRowAddingProperty = DependencyProperty.Register(
              "AllowRowAdding",
              typeof(bool),
              typeof(Table),
              new PropertyMetadata(OnAllowRowAddingChanged));
        public string BizPropName
        {
            get
            {
                return GetValue(BizPropNameProperty) as string;
            }
            set
            {
                SetValue(BizPropNameProperty, value);
            }
        }
        public IEnumerable CustomColumnsSource
        {
            get { return GetValue(CustomColumnsSourceProperty) as IEnumerable; }
            set { SetValue(CustomColumnsSourceProperty, value); }
        }

        public DataTemplateSelector ColumnTemplateSelector
        {
            get { return (DataTemplateSelector)GetValue(ColumnTemplateSelectorProperty); }
            set { SetValue(ColumnTemplateSelectorProperty, value); }
        }
        /// <summary>
        /// The getter reads the stored value with an as-cast, so it returns null when the stored
        /// collection is any IEnumerable other than a BindingList&lt;int&gt;.
        /// </summary>
        public BindingList<int> CustomItemsSource
        {
            get { return GetValue(CustomItemsSourceProperty) as BindingList<int>; }
            set { SetValue(CustomItemsSourceProperty, value); }
        }

        public bool AllowRowRemoving
        {
            get
            {
                return Convert.ToBoolean(GetValue(AllowRowRemovingProperty));
            }
            set
            {
                SetValue(AllowRowRemovingProperty, value);
            }
        }
        public bool AllowRowAdding
        {
            get
            {
                return Convert.ToBoolean(GetValue(AllowRowAddingProperty));
            }
            set
            {
                SetValue(AllowRowAddingProperty, value);
            }
        }
        /// <summary>
        /// Finds the first item in the view's row-cell menu whose Tag text is "deleteRowItem" and
        /// sets its IsEnabled to the current flag. When the menu is empty or no item matches,
        /// nothing changes.
        /// </summary>
        private static void OnAllowRowRemovingChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            Table control = o as Table;
            if (((TableView)control.View).RowCellMenuCustomizations.Count > 0)
            {
                // Each item checked before the match is cast to BarButtonItem and its Tag turned
                // into text, so the items in this menu are expected to be BarButtonItems that
                // carry a Tag.
                BarButtonItem DeleteRowButton = ((TableView)control.View).RowCellMenuCustomizations.FirstOrDefault(X => ((BarButtonItem)X).Tag.ToString() == "deleteRowItem") as BarButtonItem;
                if (DeleteRowButton != null)
                {
                    DeleteRowButton.IsEnabled = Convert.ToBoolean(control.AllowRowRemoving);
                }
            }
        }
        /// <summary>
        /// Maps the flag onto the view: true gives NewItemRowPosition.Top and false gives None,
        /// which removes the row used to enter new records.
        /// </summary>
        private static void OnAllowRowAddingChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            Table control = o as Table;
            ((TableView)control.View).NewItemRowPosition = (control.AllowRowAdding) ? NewItemRowPosition.Top : NewItemRowPosition.None;
        }
        /// <summary>
        /// Runs the same two steps as the AllowRowRemoving and AllowRowAdding callbacks, reading
        /// the current flag values. A new data source therefore leaves the delete menu item and the
        /// new-item row matching the flags. A sender that is not a Table is ignored.
        /// </summary>
        private static void OnCustomItemsSourceChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            Table control = o as Table;
            if (control == null)
                return;
            if (((TableView)control.View).RowCellMenuCustomizations.Count > 0)
            {
                BarButtonItem DeleteRowButton = ((TableView)control.View).RowCellMenuCustomizations.FirstOrDefault(X => ((BarButtonItem)X).Tag.ToString() == "deleteRowItem") as BarButtonItem;
                if (DeleteRowButton != null)
                {
                    DeleteRowButton.IsEnabled = Convert.ToBoolean(control.AllowRowRemoving);
                }
            }
            ((TableView)control.View).NewItemRowPosition = (control.AllowRowAdding) ? NewItemRowPosition.Top : NewItemRowPosition.None;
        }
        private static void OnAddingNewElement(object sender, AddingNewEventArgs e)
        {
            var grid = sender as Table;
        }

        private static void OnColumnsChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
        }
        /// <summary>
        /// Each change of BizPropName subscribes the handlers again. Earlier subscriptions are
        /// removed first, so each handler stays attached once.
        /// </summary>
        private static void OnBizPropNameChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            Table control = o as Table;
            // A view that is not a TableView becomes null here, and InitAllEvents then attaches
            // nothing.
            control.InitAllEvents(control.View as TableView);
        }
        #endregion
        #region Variables

        List<TableColumnDefiner> _tableColumnDefiners = new List<TableColumnDefiner>();
        #endregion

        #region Event Handlers

        /// <summary>
        /// Handled on KeyUp, so one prompt appears per release of the Delete key. When
        /// AllowRowRemoving is false, the key is ignored without a prompt.
        /// </summary>
        private void Grid_KeyUp(object sender, KeyEventArgs e)
        {
            if (this.AllowRowRemoving)
            {
                if (e.Key == Key.Delete)
                {

                    MessageBoxResult messageBoxResult = MessageBox.Show("Sei sicuro di voler eliminare la riga corrente?", "ATTENZIONE", System.Windows.MessageBoxButton.YesNo, MessageBoxImage.Question);
                    // The focused row handle is read after the modal dialog closes, so the row
                    // deleted is the one that has focus at that moment.
                    if (messageBoxResult == MessageBoxResult.Yes)
                    {
                        (this.View as TableView).DeleteRow((this.View as TableView).FocusedRowHandle);
                    }
                }
            }
        }

        /// <summary>
        /// For the new-item row it sets Cancel back to false, so editors open there even if a
        /// handler that ran earlier cancelled them. Other rows keep whatever Cancel already holds.
        /// </summary>
        private void ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle == NewItemRowHandle)
            {
                e.Cancel = false;
            }
        }
        #endregion
        public Table()
        {
        }
        public Table(DevExpress.Xpf.Grid.Native.IDataControlOriginationElement dataControlOriginationElement)
        {
        }
        /// <summary>
        /// Does nothing for a null view. The first four events are attached to the argument and the
        /// last three to this.View, so callers are expected to pass the grid's own view. Removing
        /// before adding works because delegates built from the same instance method on the same
        /// object compare equal. Removing one that was never attached has no effect.
        /// </summary>
        public void InitAllEvents(TableView view)
        {
            if (view != null)
            {
                view.ShowingEditor -= new ShowingEditorEventHandler(ShowingEditor);
                view.ShowingEditor += new ShowingEditorEventHandler(ShowingEditor);
                view.KeyUp -= new KeyEventHandler(Grid_KeyUp);
                view.KeyUp += new KeyEventHandler(Grid_KeyUp);
                view.InitNewRow -= new InitNewRowEventHandler(InitNewRow);
                view.InitNewRow += new InitNewRowEventHandler(InitNewRow);
                view.ValidateRow -= new GridRowValidationEventHandler(ValidateRow);
                view.ValidateRow += new GridRowValidationEventHandler(ValidateRow);
                (this.View as TableView).CellValueChanged -= new CellValueChangedEventHandler(this.CellValueChanged);
                (this.View as TableView).CellValueChanged += new CellValueChangedEventHandler(this.CellValueChanged);
                (this.View as TableView).RowUpdated -= new RowEventHandler(this.RowUpdated);
                (this.View as TableView).RowUpdated += new RowEventHandler(this.RowUpdated);
                (this.View as TableView).FocusedRowChanged -= new FocusedRowChangedEventHandler(FocusedRowChanged);
                (this.View as TableView).FocusedRowChanged += new FocusedRowChangedEventHandler(FocusedRowChanged);
            }
        }

    }
}
