/*
 * Extends the grid column with bool dependency properties that are translated onto the base
 * column's settings: IsEnabled drives AllowEditing, and IsTabStop drives TabStop, which
 * ExtendedGridControl reads when it picks the first tab-stop column. PropertyName and IsManual
 * only store their values here, and the constructor makes the base column visible.
 */
using System.Windows;
using System.Windows.Controls.Primitives;
using System.Windows.Controls;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls
{
    public class GridColumn : DevExpress.Xpf.Grid.GridColumn
    {
        /// <summary>
        /// The callback fires only on a change, so TabStop follows IsTabStop only after it leaves
        /// its default true; until then TabStop keeps the base value.
        /// </summary>
        public static readonly DependencyProperty IsTabStopProperty = DependencyProperty.Register("IsTabStop", typeof(bool), typeof(GridColumn), new PropertyMetadata(true, GridColumn_OnIsTabStopPropertyChanged));
        public bool IsTabStop
        {
            get { return (bool)GetValue(IsTabStopProperty); }
            set { SetValue(IsTabStopProperty, value); }
        }

        public static readonly DependencyProperty PropertyNameProperty = DependencyProperty.Register("PropertyName", typeof(string), typeof(GridColumn), new PropertyMetadata(""));
        public string PropertyName
        {
            get { return (string)GetValue(PropertyNameProperty); }
            set { SetValue(PropertyNameProperty, value); }
        }

        public static readonly DependencyProperty IsEnabledProperty = DependencyProperty.Register("IsEnabled", typeof(bool), typeof(GridColumn), new PropertyMetadata(true, GridColumn_OnIsEnabledPropertyChanged));
        public bool IsEnabled
        {
            get { return (bool)GetValue(IsEnabledProperty); }
            set { SetValue(IsEnabledProperty, value); }
        }

        public static readonly DependencyProperty IsVisibleProperty = DependencyProperty.Register("IsVisible", typeof(bool), typeof(GridColumn), new PropertyMetadata(true, GridColumn_OnIsVisiblePropertyChanged));
        public bool IsVisible
        {
            get { return (bool)GetValue(IsVisibleProperty); }
            set { SetValue(IsVisibleProperty, value); }
        }

        public static readonly DependencyProperty IsManualProperty = DependencyProperty.Register("IsManual", typeof(bool), typeof(GridColumn), new PropertyMetadata(false));
        public bool IsManual
        {
            get { return (bool)GetValue(IsManualProperty); }
            set { SetValue(IsManualProperty, value); }
        }

        public GridColumn()
            : base()
        {
            base.Visible = true;
        }

        private static void GridColumn_OnIsVisiblePropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {

        }

        /// <summary>
        /// Maps to explicit True or False, never Default, so after a change the column no longer
        /// inherits the view's editing setting. Before any change the base AllowEditing stands.
        /// </summary>
        private static void GridColumn_OnIsEnabledPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            GridColumn col = d as GridColumn;

            if ((bool)e.NewValue)
                col.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            else
                col.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }

        private static void GridColumn_OnIsTabStopPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            GridColumn col = d as GridColumn;

            col.TabStop = col.IsTabStop;


        }
    }
}
