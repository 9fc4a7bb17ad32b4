/*
 * TableColumnDefiner holds column settings as dependency properties and copies each change onto
 * the DevExpress GridColumn kept in DataGridColumn. The nullable switches map to DefaultBoolean:
 * null gives Default, true gives True and false gives False. FilterColumnPopupMode maps text to a
 * FilterPopupMode, while Label, FieldName, IsColumnVisible, IsColumnEnabled and IsColumnFixed set
 * Header, a two-way display binding, Visible, AllowEditing and Fixed. Every callback reads
 * DataGridColumn when it runs and does nothing while it is null. DataGridColumn has no change
 * callback of its own, so it has to be set before the other properties; values set earlier are not
 * copied when the column arrives.
 */
using System.Collections.Generic;
using System.Windows;
using DevExpress.Xpf.Grid;
using DevExpress.Utils;
using System.Windows.Data;

namespace SolraDex.AlyCE.Presentation.WPF.Controls
{
    public class TableColumnDefiner : FrameworkElement
    {
        #region DependencyProperty

        /// <summary>
        /// Stored only; no callback copies it onto the column or the grid.
        /// </summary>
        public static readonly DependencyProperty DetailTableProperty =
         DependencyProperty.Register("DetailTable", typeof(DataControlDetailDescriptor), typeof(TableColumnDefiner));

        /// <summary>
        /// Registered without metadata, so assigning a column applies none of the stored settings.
        /// Replacing it sends later changes to the new column and leaves the old one with what it
        /// last received.
        /// </summary>
        public static readonly DependencyProperty DataGridColumnProperty =
        DependencyProperty.Register("DataGridColumn", typeof(GridColumn), typeof(TableColumnDefiner));

        public static readonly DependencyProperty LabelProperty =
           DependencyProperty.Register("Label", typeof(string), typeof(TableColumnDefiner),
           new PropertyMetadata(OnLabelChanged));

        /// <summary>
        /// Nullable with a default of null. WPF calls the callback only when the value changes, so
        /// the column's Visible is untouched until a non-null value is first set.
        /// </summary>
        public static readonly DependencyProperty IsColumnVisibleProperty =
            DependencyProperty.Register("IsColumnVisible", typeof(bool?), typeof(TableColumnDefiner),
        new PropertyMetadata(OnIsColumnVisibleChanged));
        /// <summary>
        /// Nullable. Its callback also depends on the hosting Table's view, not only on the new
        /// value.
        /// </summary>
        public static readonly DependencyProperty IsColumnEnabledProperty =
            DependencyProperty.Register("IsColumnEnabled", typeof(bool?), typeof(TableColumnDefiner),
        new PropertyMetadata(OnIsColumnEnabledChanged));

        /// <summary>
        /// Non-nullable, so it starts as false and its callback can unbox the new value directly.
        /// </summary>
        public static readonly DependencyProperty IsColumnFixedProperty =
            DependencyProperty.Register("IsColumnFixed", typeof(bool), typeof(TableColumnDefiner),
        new PropertyMetadata(OnIsColumnFixedChanged));

        /// <summary>
        /// The text becomes a WPF binding path, so it can name a nested member with dotted segments
        /// as well as a plain property.
        /// </summary>
        public static readonly DependencyProperty FieldNameProperty =
            DependencyProperty.Register("FieldName", typeof(string), typeof(TableColumnDefiner),
       new PropertyMetadata(OnFieldNameChanged));

        #region AdvancedGridProperties

        /// <summary>
        /// Starts as null, and the callback runs only on a change, so the column's AllowBestFit is
        /// not written until the switch first gets true or false.
        /// </summary>
        public static readonly DependencyProperty AllowColumnBestFitProperty =
            DependencyProperty.Register("AllowColumnBestFit", typeof(bool?), typeof(TableColumnDefiner), new PropertyMetadata(OnAllowColumnBestFitChanged));

        public static readonly DependencyProperty AllowColumnResizingProperty =
            DependencyProperty.Register("AllowColumnResizing", typeof(bool?), typeof(TableColumnDefiner), new PropertyMetadata(OnAllowColumnResizingChanged));

        public static readonly DependencyProperty AllowColumnMovingProperty =
            DependencyProperty.Register("AllowColumnMoving", typeof(bool?), typeof(TableColumnDefiner), new PropertyMetadata(OnAllowColumnMovingChanged));

        /// <summary>
        /// Holds the mode as text rather than as FilterPopupMode; the callback turns it into the
        /// enum by comparing it with member names.
        /// </summary>
        public static readonly DependencyProperty FilterColumnPopupModeProperty =
            DependencyProperty.Register("FilterColumnPopupMode", typeof(string), typeof(TableColumnDefiner), new PropertyMetadata((OnFilterColumnPopupModeChanged)));

        public static readonly DependencyProperty AllowColumnSortingProperty =
            DependencyProperty.Register("AllowColumnSorting", typeof(bool?), typeof(TableColumnDefiner), new PropertyMetadata(OnAllowColumnSortingChanged));
        public static readonly DependencyProperty AllowColumnGroupingProperty =
           DependencyProperty.Register("AllowColumnGrouping", typeof(bool?), typeof(TableColumnDefiner), new PropertyMetadata(OnAllowColumnGroupingChanged));
        /// <summary>
        /// Registered as bool? while its CLR property is bool, so the callback's null branch is
        /// reached only through ClearValue, SetValue or a binding that supplies null.
        /// </summary>
        public static readonly DependencyProperty AllowColumnFilteringProperty =
            DependencyProperty.Register("AllowColumnFiltering", typeof(bool?), typeof(TableColumnDefiner), new PropertyMetadata(OnAllowColumnFilteringChanged));
        public static readonly DependencyProperty AllowColumnSearchProperty =
           DependencyProperty.Register("AllowColumnSearch", typeof(bool), typeof(TableColumnDefiner), new PropertyMetadata(OnAllowColumnSearchChanged));

        /// <summary>
        /// Maps the new value to AllowBestFit. For example, setting AllowColumnBestFit to false
        /// stores DefaultBoolean.False on the column, and setting it back to null stores Default.
        /// </summary>
        private static void OnAllowColumnBestFitChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            // The property is registered with TableColumnDefiner as owner, so o is a
            // TableColumnDefiner and the as-cast does not yield null here.
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
                // The null test has to come first, because unboxing a null value with (bool) would
                // throw.
                if (e.NewValue == null)
                    control.DataGridColumn.AllowBestFit = DevExpress.Utils.DefaultBoolean.Default;
                else if ((bool)e.NewValue)
                    control.DataGridColumn.AllowBestFit = DevExpress.Utils.DefaultBoolean.True;
                else
                    control.DataGridColumn.AllowBestFit = DevExpress.Utils.DefaultBoolean.False;
            }
        }
        /// <summary>
        /// Same three-way mapping, onto AllowResizing.
        /// </summary>
        private static void OnAllowColumnResizingChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
                if (e.NewValue == null)
                    control.DataGridColumn.AllowResizing = DevExpress.Utils.DefaultBoolean.Default;
                else if ((bool)e.NewValue)
                    control.DataGridColumn.AllowResizing = DevExpress.Utils.DefaultBoolean.True;
                else
                    control.DataGridColumn.AllowResizing = DevExpress.Utils.DefaultBoolean.False;
            }
        }
        /// <summary>
        /// Same three-way mapping, onto AllowGrouping.
        /// </summary>
        private static void OnAllowColumnGroupingChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
                if (e.NewValue == null)
                    control.DataGridColumn.AllowGrouping = DevExpress.Utils.DefaultBoolean.Default;
                else if ((bool)e.NewValue)
                    control.DataGridColumn.AllowGrouping = DevExpress.Utils.DefaultBoolean.True;
                else
                    control.DataGridColumn.AllowGrouping = DevExpress.Utils.DefaultBoolean.False;
            }
        }
        private static void OnAllowColumnSearchChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
            }
        }
        /// <summary>
        /// Same mapping, onto AllowColumnFiltering. Through the bool CLR property, only true or
        /// false can arrive here.
        /// </summary>
        private static void OnAllowColumnFilteringChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
                if (e.NewValue == null)
                    control.DataGridColumn.AllowColumnFiltering = DevExpress.Utils.DefaultBoolean.Default;
                else if ((bool)e.NewValue)
                    control.DataGridColumn.AllowColumnFiltering = DevExpress.Utils.DefaultBoolean.True;
                else
                    control.DataGridColumn.AllowColumnFiltering = DevExpress.Utils.DefaultBoolean.False;
            }
        }
        /// <summary>
        /// Same three-way mapping, onto AllowMoving.
        /// </summary>
        private static void OnAllowColumnMovingChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
                if (e.NewValue == null)
                    control.DataGridColumn.AllowMoving = DevExpress.Utils.DefaultBoolean.Default;
                else if ((bool)e.NewValue)
                    control.DataGridColumn.AllowMoving = DevExpress.Utils.DefaultBoolean.True;
                else
                    control.DataGridColumn.AllowMoving = DevExpress.Utils.DefaultBoolean.False;
            }
        }

        /// <summary>
        /// A null value selects Default. The comparison is
        /// case-sensitive, so "checkedlist" falls through to Default.
        /// </summary>
        private static void OnFilterColumnPopupModeChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
                // ToString on the enum gives the member name, so the text is matched against the
                // names CheckedList and List.
                if ((string)e.NewValue == FilterPopupMode.CheckedList.ToString())
                    control.DataGridColumn.FilterPopupMode = FilterPopupMode.CheckedList;
                else if ((string)e.NewValue == FilterPopupMode.List.ToString())
                    control.DataGridColumn.FilterPopupMode = FilterPopupMode.List;
                else
                    control.DataGridColumn.FilterPopupMode = FilterPopupMode.Default;
            }
        }
        /// <summary>
        /// Same mapping, onto AllowSorting. For example, changing the switch from true to null
        /// turns the column's True back into Default.
        /// </summary>
        private static void OnAllowColumnSortingChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
                if (e.NewValue == null)
                    control.DataGridColumn.AllowSorting = DevExpress.Utils.DefaultBoolean.Default;
                else if ((bool)e.NewValue)
                    control.DataGridColumn.AllowSorting = DevExpress.Utils.DefaultBoolean.True;
                else
                    control.DataGridColumn.AllowSorting = DevExpress.Utils.DefaultBoolean.False;
            }
        }
        #endregion

        #endregion

        #region Properties
        public bool? IsColumnVisible
        {
            get
            {
                return (bool?)GetValue(IsColumnVisibleProperty);
            }
            set
            {
                SetValue(IsColumnVisibleProperty, value);
            }
        }

        public bool? AllowColumnBestFit
        {
            get
            {
                return (bool?)GetValue(AllowColumnBestFitProperty);
            }
            set
            {
                SetValue(AllowColumnBestFitProperty, value);
            }
        }
        public bool? AllowColumnResizing
        {
            get
            {
                return (bool?)GetValue(AllowColumnResizingProperty);
            }
            set
            {
                SetValue(AllowColumnResizingProperty, value);
            }
        }
        public bool? AllowColumnGrouping
        {
            get
            {
                return (bool?)GetValue(AllowColumnGroupingProperty);
            }
            set
            {
                SetValue(AllowColumnGroupingProperty, value);
            }
        }
        public bool? AllowColumnMoving
        {
            get
            {
                return (bool?)GetValue(AllowColumnMovingProperty);
            }
            set
            {
                SetValue(AllowColumnMovingProperty, value);
            }
        }
        public string FilterColumnPopupMode
        {
            get { return (string)GetValue(FilterColumnPopupModeProperty); }
            set { SetValue(FilterColumnPopupModeProperty, value); }
        }
        public bool? AllowColumnSorting
        {
            get
            {
                return (bool?)GetValue(AllowColumnSortingProperty);
            }
            set
            {
                SetValue(AllowColumnSortingProperty, value);
            }
        }
        public bool? IsColumnEnabled
        {
            get
            {
                return (bool?)GetValue(IsColumnEnabledProperty);
            }
            set
            {
                SetValue(IsColumnEnabledProperty, value);
            }
        }

        public bool IsColumnFixed
        {
            get
            {
                return (bool)GetValue(IsColumnFixedProperty);
            }
            set
            {
                SetValue(IsColumnFixedProperty, value);
            }
        }

        public bool AllowColumnSearch
        {
            get { return (bool)GetValue(AllowColumnSearchProperty); }
            set
            {
                SetValue(AllowColumnSearchProperty, value);
            }
        }
        /// <summary>
        /// The getter turns a stored null into false, so it cannot tell Default apart from false.
        /// The setter always stores a non-null bool.
        /// </summary>
        public bool AllowColumnFiltering
        {
            get { return ((bool?)GetValue(AllowColumnFilteringProperty)).GetValueOrDefault(); }
            set
            {
                SetValue(AllowColumnFilteringProperty, value);
            }
        }
        public string Label
        {
            get { return GetValue(LabelProperty) as string; }
            set { SetValue(LabelProperty, value); }
        }

        public string FieldName
        {
            get { return GetValue(FieldNameProperty) as string; }
            set { SetValue(FieldNameProperty, value); }
        }

        public GridColumn DataGridColumn
        {
            get { return GetValue(DataGridColumnProperty) as GridColumn; }
            set { SetValue(DataGridColumnProperty, value); }
        }

        public DataControlDetailDescriptor DetailTable
        {
            get { return GetValue(DetailTableProperty) as DataControlDetailDescriptor; }
            set { SetValue(DetailTableProperty, value); }
        }

        #endregion

        #region EventHandlers

        /// <summary>
        /// A null value leaves the column hidden. The column is hidden
        /// first and shown again only for true.
        /// </summary>
        private static void OnIsColumnVisibleChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
                control.DataGridColumn.Visible = false;
                if ((bool?)e.NewValue == true)
                    control.DataGridColumn.Visible = true;
            }

        }
        /// <summary>
        /// The column is editable only when the parent grid's view allows editing and the new value
        /// is true. Otherwise it is set to False. The column's Parent must be a Table.
        /// </summary>
        private static void OnIsColumnEnabledChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
                // The view's AllowEditing is read once, when this property changes. Toggling
                // editing on the view later does not update the column until IsColumnEnabled
                // changes again.
                if (!((Table)control.DataGridColumn.Parent).View.AllowEditing)
                {
                    control.DataGridColumn.AllowEditing = DefaultBoolean.False;
                }
                else
                {
                    control.DataGridColumn.AllowEditing = DefaultBoolean.False;
                    if ((bool?)e.NewValue == true)
                        control.DataGridColumn.AllowEditing = DefaultBoolean.True;
                }
            }

        }
        /// <summary>
        /// Sets the column fixed to the left side when true and unfixed when false;
        /// FixedStyle.Right is never chosen here.
        /// </summary>
        private static void OnIsColumnFixedChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
            {
                control.DataGridColumn.Fixed = FixedStyle.None;
                // The direct (bool) unbox works because WPF does not accept null for a
                // non-nullable bool property.
                if ((bool)e.NewValue)
                    control.DataGridColumn.Fixed = FixedStyle.Left;
            }

        }

        /// <summary>
        /// Copies the value into Header as an object, so setting Label to null sets Header to null.
        /// </summary>
        private static void OnLabelChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
                control.DataGridColumn.Header = e.NewValue;
        }
        /// <summary>
        /// Each change builds a new Binding whose path is the field name and replaces the column's
        /// DisplayMemberBinding. TwoWay with UpdateSourceTrigger.PropertyChanged writes each edit
        /// back to the row object at once, instead of waiting for the editor to lose focus.
        /// </summary>
        private static void OnFieldNameChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            TableColumnDefiner control = o as TableColumnDefiner;
            if (control.DataGridColumn != null)
                control.DataGridColumn.DisplayMemberBinding = new Binding((string)e.NewValue) { Mode = BindingMode.TwoWay, UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged };



        }
        #endregion

    }
}
