/*
 * A grid that suppresses validation errors and, when the user scrolls to the bottom, asks for the
 * next page of rows. BizName, EntitySetName, OrderingProperty and PageSize share one change
 * callback. That callback calls InitQueryReaderParameters once the three string properties are all
 * set. When the grid loads, DataGrid_Loaded turns off error display on the TableView and hooks row
 * validation. It then tags every ScrollViewer in the view's visual tree with that view and hooks
 * its ScrollChanged event. The scroll handler uses the view to reach the grid and calls LoadPage.
 * The static isLoading flag gates those calls across every instance.
 */
using SolraDex.AlyCE.Presentation.WPF.Controls.Core.Grid;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Native;
using SolraDex.AlyCE.DomainModel;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Core;
using DataGrid = SolraDex.AlyCE.Presentation.WPF.Controls.Core.Grid.DataGrid;

namespace SolraDex.AlyCE.Presentation.WPF.Controls
{
    public class BizEntityReaderGrid : DataGrid
    {
        
        #region dependency Propertys

        public string BizName
        {
            get
            {
                return this.GetValue(BizNameProperty) as string;
            }
            set
            {
                this.SetValue(BizNameProperty, value);
            }
        }

        public string EntitySetName
        {
            get
            {
                return this.GetValue(EntitySetNameProperty) as string;
            }
            set
            {
                this.SetValue(EntitySetNameProperty, value);
            }
        }

        public string OrderingProperty
        {
            get
            {
                return this.GetValue(OrderingPropertyProperty) as string;
            }
            set
            {
                this.SetValue(OrderingPropertyProperty, value);
            }
        }

        /// <summary>
        /// Read with "as int?", so a value that was never set comes back as null rather than
        /// throwing.
        /// </summary>
        public int? PageSize
        {
            get 
            {
                return this.GetValue(PageSizeProperty) as int?;
            }
            set
            {
                this.SetValue(PageSizeProperty, value);
            }
        }

        /// <summary>
        /// All four registrations pass only the shared change callback, so each property's default
        /// is null.
        /// </summary>
        public static readonly DependencyProperty BizNameProperty =
          DependencyProperty.Register("BizName", typeof(string), typeof(BizEntityReaderGrid), new PropertyMetadata(OnQueryReaderParameterChanged));

        public static readonly DependencyProperty EntitySetNameProperty =
            DependencyProperty.Register("EntitySetName", typeof(string), typeof(BizEntityReaderGrid), new PropertyMetadata(OnQueryReaderParameterChanged));

        public static readonly DependencyProperty OrderingPropertyProperty =
            DependencyProperty.Register("OrderingProperty", typeof(string), typeof(BizEntityReaderGrid), new PropertyMetadata(OnQueryReaderParameterChanged));

        /// <summary>
        /// A PageSize change also runs the callback, but the callback's condition never tests
        /// PageSize, so a null page size does not stop InitQueryReaderParameters.
        /// </summary>
        public static readonly DependencyProperty PageSizeProperty =
            DependencyProperty.Register("PageSize", typeof(int?), typeof(BizEntityReaderGrid), new PropertyMetadata(OnQueryReaderParameterChanged));

        
        #endregion

        #region ctors

        public BizEntityReaderGrid()
            : base()
        {
            Loaded += DataGrid_Loaded;
        }

        public BizEntityReaderGrid(IDataControlOriginationElement dataControlOriginationElement)
            : base()
        {
            Loaded += DataGrid_Loaded;
        }


        #endregion

        #region Query reader process

        /// <summary>
        /// Static, so one flag is shared by every BizEntityReaderGrid. While it is true, no grid
        /// starts another page load from scrolling.
        /// </summary>
        private static bool isLoading = false;

        public async static void InitQueryReaderParameters(BizEntityReaderGrid grid)
        {
        }

        #endregion

        #region tweak entity validation

        /// <summary>
        /// Hooks every column that exists at call time to column_Validate. Columns added later are
        /// not hooked.
        /// </summary>
        private static void InitalizeColumns(BizEntityReaderGrid grid)
        {
            foreach (var c in grid.Columns)
            {
                c.Validate += column_Validate;
            }
        }

        /// <summary>
        /// Marks every cell as valid with no error type, whatever value was entered.
        /// </summary>
        private static void column_Validate(object sender, GridCellValidationEventArgs e)
        {
            e.IsValid = true;
            e.ErrorType = DevExpress.XtraEditors.DXErrorProvider.ErrorType.None;
        }

        /// <summary>
        /// Accepts every row, so the row-level validation in the base grid never rejects an edit.
        /// </summary>
        protected override void ValidateRow(object sender, DevExpress.Xpf.Grid.GridRowValidationEventArgs e)
        {
            e.IsValid = true;
        }



        #endregion
 
        #region code description lookup activator

        private static void OnQueryReaderParameterChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            BizEntityReaderGrid grid = d as BizEntityReaderGrid;
            // All three strings must be non-empty. For example, setting BizName while the other
            // two are null does nothing. The call happens on whichever change completes the trio,
            // and again on every later change to any of the four properties while the three stay
            // set.
            if ((!string.IsNullOrEmpty(grid.BizName)) && (!string.IsNullOrEmpty(grid.EntitySetName)) && (!string.IsNullOrEmpty(grid.OrderingProperty)))
            {
                InitQueryReaderParameters(grid);
            }
        }

        #endregion



        private static void SubscribeViewEvents(DependencyObject o)
        {
            var dataGrid = o as FrameworkElement;
            dataGrid.Loaded += DataGrid_Loaded;
        }

        private static void DataGrid_Loaded(object sender, RoutedEventArgs e)
        {
            var control = sender as BizEntityReaderGrid;
            // The casts to TableView throw InvalidCastException if the grid is given another kind
            // of view.
            control.View.ShowValidationAttributeErrors = false;
            ((TableView)control.View).ValidateRow += BizEntityReaderGrid_ValidateRow;
            ((TableView)control.View).ItemsSourceErrorInfoShowMode = ItemsSourceErrorInfoShowMode.None;
            // Runs after the view exists, so its visual tree holds the ScrollViewers that
            // AddRemoveEvent looks for.
            AddRemoveEvent(((DataGrid)sender).View, true);
        }

        private static void BizEntityReaderGrid_ValidateRow(object sender, GridRowValidationEventArgs e)
        {
            e.IsValid = true;
        }


        private static void UnSubscribeViewEvents(DependencyObject o)
        {
            AddRemoveEvent(o, false);
        }

        /// <summary>
        /// Walks the whole visual tree under o, so every nested ScrollViewer is hooked. Tag stores
        /// o so that DataGrid_ScrollChanged can get back from the ScrollViewer to its TableView and
        /// grid. Unsubscribing detaches the handler but leaves Tag set.
        /// </summary>
        private static void AddRemoveEvent(DependencyObject o, bool subscribe)
        {
            VisualTreeEnumerator e = new VisualTreeEnumerator(o);
            while (e.MoveNext())
            {
                var scrollViewer = e.Current as ScrollViewer;
                if (scrollViewer != null)
                    if (subscribe)
                    {
                        scrollViewer.Tag = o;
                        scrollViewer.ScrollChanged += DataGrid_ScrollChanged;

                    }
                    else scrollViewer.ScrollChanged -= DataGrid_ScrollChanged;
            }

        }

        private static void DataGrid_ScrollChanged(object sender, ScrollChangedEventArgs e)
        {
            var scrollViewer = sender as ScrollViewer;
            var view = scrollViewer.Tag as TableView;
            var rdsDataGrid = view.Grid as BizEntityReaderGrid;

            // Fires only at the exact bottom while moving down. For example, with ScrollableHeight
            // 500, scrolling down by 20 to offset 500 loads a page. Scrolling up, or staying above
            // 500, does not.
            if ((e.VerticalOffset == scrollViewer.ScrollableHeight) && (e.VerticalChange > 0) && (!isLoading))
            {
                // Puts the ScrollViewer into physical (pixel) scrolling before the next page is
                // requested.
                scrollViewer.CanContentScroll = false;
                isLoading = true;               
                LoadPage(1, rdsDataGrid,view);
                
            }

        }

        private async static void LoadPage(int pageDifference, BizEntityReaderGrid readerGrid,TableView view)
        {
        }

        /// <summary>
        /// Returns null when nothing was fetched, which tells the caller there is nothing to
        /// attach. Otherwise it builds a new collection from the current items and adds the fetched
        /// ones after them, in their order. For example, 20 existing rows and 10 fetched give the
        /// 10 following the 20.
        /// </summary>
        private static EntityCollection<BaseEntity> AttachItemSourceList(EntityCollection<BaseEntity> CurrentItemsSource,EntityCollection<BaseEntity> entityCollection)
        {
            if (entityCollection.Count > 0)
            {
                EntityCollection<BaseEntity> newSource = new EntityCollection<BaseEntity>((System.Collections.Generic.IList<BaseEntity>)CurrentItemsSource);
                foreach (var item in entityCollection)
                {
                    newSource.Add(item);
                }
                return newSource;
                
            }
            else
                return null;

        }

    }

}
