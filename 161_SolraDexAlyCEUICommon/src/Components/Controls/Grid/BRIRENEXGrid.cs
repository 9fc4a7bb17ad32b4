using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Layout;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Controllers.Grid;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A data grid. The rows come from <see cref="Data"/> (an <see cref="IData"/> bound to the view
    /// model); the layout (columns, bands, sort, groups, filters, panels) is <see cref="Struttura"/>,
    /// which the layout manager saves and loads by LayoutName. The client shows a window of rows at
    /// a time and asks for the others; the grid keeps the focused row and column, edits cells of an
    /// editable grid, and runs its command on a double click.
    /// </summary>
    public class BRIRENEXGrid : BaseCommandControl, ICanHandleSetBinding, IWithContextMenu, IGetDescription
    {
        #region enums

        public enum ColumnType
        {
            None = 0,
            Text = 1,
            Number = 2,
            Integer = 3,
            Currency = 4,
            Date = 5,
            Time = 6,
            Check = 7,
            Boolean = 8,
            Image = 9,
            SmallImageList = 10,
            Memo = 11,
            Lookup = 12,
            Hyperlink = 13,
            TextList = 14,
            StatiLiteEdit = 15,
            Hidden = 16
        }

        public enum Sort
        {
            None = 0,
            Asc = 1,
            Desc = 2
        }

        public enum TextAlign
        {
            None = 0,
            Left = 1,
            Center = 2,
            Right = 3
        }

        public enum Position
        {
            None = 0,
            Left = 1,
            Right = 2
        }

        public enum DataLoad
        {
            Full = 0,
            Dynamic = 1
        }

        public enum TreeStatus
        {
            Collapsed = 0,
            Expanded = 1
        }

        /// <summary>
        /// When the columns are made from the data: never, at every data set, or at the next one.
        /// </summary>
        public enum ColsAutoMapping
        {
            Manual = 0,
            AllCols = 1,
            NextSetData = 2
        }

        public enum BandsAutoMapping
        {
            NoBands = 0,
            MultiBand = 1
        }

        public enum GridTypes
        {
            None = 0,
            Display = 1,
            Tree = 2
        }

        /// <summary>
        /// Which grouping rows the client opens: none, all when data is set, all, or those open.
        /// </summary>
        public enum ExpandStatus
        {
            None = 0,
            ExpandAllWhenSetData = 1,
            All = 2,
            Expanded = 3
        }

        #endregion

        #region dependency properties

        public static readonly DependencyProperty DataProperty = DependencyProperty.Register(
            "Data", typeof(IData), typeof(BRIRENEXGrid), new PropertyMetadata(null, OnDataChanged));

        public static readonly DependencyProperty RowFocusedProperty = DependencyProperty.Register(
            "RowFocused", typeof(IRow), typeof(BRIRENEXGrid), new PropertyMetadata(null, OnRowFocusedChanged));

        public static readonly DependencyProperty CellEditProperty = DependencyProperty.Register(
            "CellEdit", typeof(ICellEdit), typeof(BRIRENEXGrid), new PropertyMetadata(null));

        public static readonly DependencyProperty ColumnsAutoMappingProperty = DependencyProperty.Register(
            "ColumnsAutoMapping", typeof(ColsAutoMapping), typeof(BRIRENEXGrid), new PropertyMetadata(ColsAutoMapping.Manual));

        public static readonly DependencyProperty SuspendGetDataProperty = DependencyProperty.Register(
            "SuspendGetData", typeof(bool), typeof(BRIRENEXGrid), new PropertyMetadata(false, OnSuspendGetDataChanged));

        public static readonly DependencyProperty RowTotalProperty = DependencyProperty.Register(
            "RowTotal", typeof(long), typeof(BRIRENEXGrid), new PropertyMetadata(0L));

        public static readonly DependencyProperty RowVisibleTopProperty = DependencyProperty.Register(
            "RowVisibleTop", typeof(long), typeof(BRIRENEXGrid), new PropertyMetadata(0L, OnRowVisibleTopChanged));

        public static readonly DependencyProperty GridViewVisibleProperty = DependencyProperty.Register(
            "GridViewVisible", typeof(BRIRENEXGridViewVisible), typeof(BRIRENEXGrid), new PropertyMetadata(null));

        public static readonly DependencyProperty ImageCommandProperty = DependencyProperty.Register(
            "ImageCommand", typeof(ICommand), typeof(BRIRENEXGrid), new PropertyMetadata(null));

        public static readonly DependencyProperty FilterResetCommandProperty = DependencyProperty.Register(
            "FilterResetCommand", typeof(ICommand), typeof(BRIRENEXGrid), new PropertyMetadata(null));

        public static readonly DependencyProperty FilterPersonalizeClickCommandProperty = DependencyProperty.Register(
            "FilterPersonalizeClickCommand", typeof(ICommand), typeof(BRIRENEXGrid), new PropertyMetadata(null));

        #endregion

        private GridLayout _struttura;

        public BRIRENEXGrid()
            : this(null, false)
        {
        }

        public BRIRENEXGrid(string caption)
            : this(caption, false)
        {
        }

        public BRIRENEXGrid(string caption, bool editable, ColsAutoMapping columnsAutoMapping)
            : this(caption, editable)
        {
            SetValue(ColumnsAutoMappingProperty, columnsAutoMapping);
        }

        public BRIRENEXGrid(string caption, bool editable)
        {
            if (caption != null)
            {
                SetValue(CaptionProperty, caption);
            }

            Editable = editable;
            GridType = GridTypes.None;
            RowsVisibleCountForPage = 30;
            ContextMenu = new TMSContextMenu();
            AutoSearchText = string.Empty;
            Struttura = GridLayout.DefaultLayout;
        }

        #region properties

        public IData Data
        {
            get { return (IData)GetValue(DataProperty); }
            set { TrySetValue(DataProperty, value, true); }
        }

        public IRow RowFocused
        {
            get { return (IRow)GetValue(RowFocusedProperty); }
            set { TrySetValue(RowFocusedProperty, value); }
        }

        public ICellEdit CellEdit
        {
            get { return (ICellEdit)GetValue(CellEditProperty); }
            set { TrySetValue(CellEditProperty, value, true); }
        }

        public ColsAutoMapping ColumnsAutoMapping
        {
            get { return (ColsAutoMapping)GetValue(ColumnsAutoMappingProperty); }
            set { TrySetValue(ColumnsAutoMappingProperty, value); }
        }

        public bool SuspendGetData
        {
            get { return (bool)GetValue(SuspendGetDataProperty); }
            set { TrySetValue(SuspendGetDataProperty, value); }
        }

        /// <summary>
        /// The number of rows of the data, for a pager.
        /// </summary>
        public long RowTotal
        {
            get { return (long)GetValue(RowTotalProperty); }
            set { TrySetValue(RowTotalProperty, value); }
        }

        /// <summary>
        /// The row a pager asks to show at the top.
        /// </summary>
        public long RowVisibleTop
        {
            get { return (long)GetValue(RowVisibleTopProperty); }
            set { TrySetValue(RowVisibleTopProperty, value); }
        }

        /// <summary>
        /// The rows the client shows now.
        /// </summary>
        public BRIRENEXGridViewVisible GridViewVisible
        {
            get { return (BRIRENEXGridViewVisible)GetValue(GridViewVisibleProperty); }
            set { TrySetValue(GridViewVisibleProperty, value); }
        }

        /// <summary>
        /// Run with the cell when an image cell is clicked.
        /// </summary>
        public ICommand ImageCommand
        {
            get { return (ICommand)GetValue(ImageCommandProperty); }
            set { TrySetValue(ImageCommandProperty, value); }
        }

        public ICommand FilterResetCommand
        {
            get { return (ICommand)GetValue(FilterResetCommandProperty); }
            set { TrySetValue(FilterResetCommandProperty, value); }
        }

        public ICommand FilterPersonalizeClickCommand
        {
            get { return (ICommand)GetValue(FilterPersonalizeClickCommandProperty); }
            set { TrySetValue(FilterPersonalizeClickCommandProperty, value); }
        }

        public bool Editable { get; set; }

        public GridTypes GridType { get; set; }

        public ExpandStatus RowExpandStatus { get; set; }

        public BandsAutoMapping BandsMapping { get; set; }

        /// <summary>
        /// How many rows the client shows at once (a page of the data).
        /// </summary>
        public int RowsVisibleCountForPage { get; set; }

        public BaseColumn ColumnFocused { get; set; }

        /// <summary>
        /// The menu of the cell, column, band or footer the user right-clicked last, built by the
        /// SetMenu methods.
        /// </summary>
        public TMSContextMenu ContextMenu { get; private set; }

        public string AutoSearchText { get; private set; }

        public int AutoSearchPosition { get; private set; }

        /// <summary>
        /// Formats for a column and for a row, asked while the rows are sent; null for none.
        /// </summary>
        public Func<BaseColumn, ColFormat> ColsFormat { get; set; }

        public Func<IRow, RowFormat> RowsFormat { get; set; }

        /// <summary>
        /// The name the layout is saved under; a grid without one keeps no saved layout.
        /// </summary>
        public string LayoutName
        {
            get { return LayoutManager.Name; }
            set { LayoutManager.Name = value; }
        }

        private GridLayoutManagerBase _layoutManager;

        public GridLayoutManagerBase LayoutManager
        {
            get { return _layoutManager ?? (_layoutManager = GridLayoutManagerBase.CreateGridLayoutManager()); }
        }

        /// <summary>
        /// The layout; a new one is attached to the grid and, once the grid is active, sent to the
        /// client with the rows.
        /// </summary>
        public GridLayout Struttura
        {
            get { return _struttura; }
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("value");
                }

                _struttura = value;
                _struttura.SetGrid(this);
                if (IsActive)
                {
                    PrepareAndReload(false);
                }
            }
        }

        public ColumnCollection Columns
        {
            get { return Struttura.Cols; }
        }

        public BandCollection Bands
        {
            get { return Struttura.Bands; }
        }

        internal List<int> SortOrdering
        {
            get { return Struttura.SortOrdering; }
        }

        internal List<int> Group
        {
            get { return Struttura.Group; }
        }

        public bool IsGrouped()
        {
            return Group.Any();
        }

        public bool PanelGrouping
        {
            get { return Struttura.GroupPanel; }
            set { Struttura.GroupPanel = value; }
        }

        public bool PanelBands
        {
            get { return Struttura.PanelBands; }
            set { Struttura.PanelBands = value; }
        }

        public bool AutoSearch
        {
            get { return Struttura.AutoSearch; }
            set
            {
                Struttura.AutoSearch = value;
                AutoSearchText = string.Empty;
                AutoSearchPosition = 0;
                if (IsActive)
                {
                    Controller.SendAutoSearchStatus(value);
                }
            }
        }

        public bool ShowFooter
        {
            get { return Struttura.ShowFooter; }
            set { Struttura.ShowFooter = value; }
        }

        internal IGridController Controller
        {
            get { return (IGridController)Host.CreateController(this); }
        }

        #endregion

        #region layout

        /// <summary>
        /// Joins the layout to the grid and loads the saved one when there is one to load.
        /// </summary>
        public void Initialize()
        {
            Struttura.SetGrid(this);
            if (LayoutManager.AutoLoad && LayoutManager.IsEnabled && LayoutManager.CanLoad())
            {
                var layout = LayoutManager.Load();
                if (layout != null)
                {
                    Struttura = layout;
                }
            }
        }

        /// <summary>
        /// Keeps the current layout as the standard one, the one "reset" goes back to.
        /// </summary>
        public void LayoutSaveStandard()
        {
            LayoutManager.SaveStandard(Struttura);
        }

        /// <summary>
        /// One column for each property of the entity (except the excluded ones; only the included
        /// ones when a list is given), in the entity's band or in the band given.
        /// </summary>
        public void SetEntityByPropertyName(IEntityDescriptor descriptor, List<string> excludedColumns, List<string> includedColumns, BaseBand band)
        {
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            var targetBand = band ?? Bands.AddOrGet(descriptor);
            foreach (var property in descriptor.Properties)
            {
                if (excludedColumns != null && excludedColumns.Contains(property.PropertyName))
                {
                    continue;
                }

                if (includedColumns != null && includedColumns.Count > 0 && !includedColumns.Contains(property.PropertyName))
                {
                    continue;
                }

                Columns.Add(property, targetBand);
            }
        }

        /// <summary>
        /// Removes the column from the layout, with its sort and group.
        /// </summary>
        public void RemoveColumn(int id)
        {
            SortOrdering.Remove(id);
            Group.Remove(id);
            if (ColumnFocused != null && ColumnFocused.Id == id)
            {
                ColumnFocused = null;
            }
        }

        #endregion

        #region data

        private static void OnDataChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            var grid = (BRIRENEXGrid)sender;
            var oldData = args.OldValue as IData;
            if (oldData != null)
            {
                oldData.UnsetGrid();
            }

            var data = args.NewValue as IData;
            if (data != null)
            {
                data.SetGrid(grid);
                var mapping = grid.ColumnsAutoMapping;
                if (mapping != ColsAutoMapping.Manual)
                {
                    data.SetAutoLayout(grid.Struttura, grid);
                    grid.Struttura.SetGrid(grid);
                    if (mapping == ColsAutoMapping.NextSetData)
                    {
                        grid.ColumnsAutoMapping = ColsAutoMapping.Manual;
                    }
                }
            }

            grid.PrepareAndReload(true);
        }

        private static void OnSuspendGetDataChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            var grid = (BRIRENEXGrid)sender;
            if (false.Equals(args.NewValue))
            {
                grid.PrepareAndReload(false);
            }
        }

        /// <summary>
        /// Lets the data sort, filter and group itself for the layout, then sends the rows to the
        /// client (unless the grid waits for SuspendGetData) and starts on the first row.
        /// </summary>
        private void PrepareAndReload(bool dataChanged)
        {
            var data = Data;
            if (data != null && !SuspendGetData)
            {
                data.PrepareData(dataChanged);
                RowTotal = data.Count();
            }
            else
            {
                RowTotal = 0;
            }

            if (dataChanged)
            {
                var first = data == null || SuspendGetData ? null : data.GetFirstsVisibleRows().FirstOrDefault();
                SetValue(RowFocusedProperty, first);
            }

            if (IsActive && !SuspendGetData)
            {
                Controller.ReloadData();
            }
        }

        /// <summary>
        /// Prepares the data again for the current layout and sends it.
        /// </summary>
        public void Reload()
        {
            PrepareAndReload(false);
        }

        /// <summary>
        /// The client shows the rows from top to last.
        /// </summary>
        public void SetGridView(IRow rowTop, IRow rowLast)
        {
            if (rowTop == null)
            {
                return;
            }

            var last = rowLast ?? rowTop;
            GridViewVisible = new BRIRENEXGridViewVisible(rowTop.Id, last.Id);
        }

        private static void OnRowVisibleTopChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            var grid = (BRIRENEXGrid)sender;
            var id = (long)args.NewValue;
            if (id > 0 && grid.IsActive)
            {
                grid.Controller.SendRowTopVisible(id);
            }
        }

        private static void OnRowFocusedChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            var grid = (BRIRENEXGrid)sender;
            if (grid.IsActive)
            {
                grid.Controller.SendCellChange();
            }
        }

        /// <summary>
        /// The user moved to the cell; row 0 or an unknown row leaves the focus as it is.
        /// </summary>
        public void SetCellChange(long rowId, int columnId)
        {
            var data = Data;
            var row = data == null ? null : data.GetRowById(rowId);
            ColumnFocused = Columns.GetColumnById(columnId) ?? ColumnFocused;
            if (row != null)
            {
                SetValue(RowFocusedProperty, row);
            }
        }

        /// <summary>
        /// Writes a value the user typed in a cell. With a CellEdit binding the view model checks
        /// it first: it can cancel it or change it, and an invalid value is shown as an error.
        /// </summary>
        public void SetEdited(IRow row, BaseColumn col, object value)
        {
            if (row == null || col == null || Data == null)
            {
                return;
            }

            var edit = new CellEdit(row, col, value);
            if (BindingOperationsHasCellEdit())
            {
                CellEdit = edit;
                if (edit.Cancel)
                {
                    Controller.SendCellValue(row, col);
                    return;
                }

                if (!edit.Valid)
                {
                    var form = TryGetForm(true);
                    if (form != null && !string.IsNullOrEmpty(edit.ErrorMessage))
                    {
                        form.ShowStatusBar(edit.ErrorMessage);
                    }

                    Controller.SendCellValue(row, col);
                    return;
                }
            }

            Data.SetEdited(row, col, edit.Value);
        }

        private bool BindingOperationsHasCellEdit()
        {
            return System.Windows.Data.BindingOperations.GetBinding(this, CellEditProperty) != null;
        }

        /// <summary>
        /// A cell value changed in the data: the client gets the new text and the footer.
        /// </summary>
        public void SetDataChange(IRow row, ICol col)
        {
            if (!IsActive)
            {
                return;
            }

            var controller = Controller;
            controller.SendCellValue(row, col);
            var column = col as BaseColumn;
            if (column != null && ShowFooter && column.Footer != GridFooterCalc.None)
            {
                controller.SendFooterColumnVisible(column);
            }
        }

        #endregion

        #region sort, filter, group, search

        /// <summary>
        /// Sorts by the column; with mult the column is added to the sort columns, else it
        /// replaces them. Sort.None removes it.
        /// </summary>
        public void SetSort(BaseColumn col, Sort sort, bool mult)
        {
            if (col == null)
            {
                throw new ArgumentNullException("col");
            }

            if (!mult)
            {
                foreach (var id in SortOrdering.Where(i => i != col.Id).ToList())
                {
                    var other = Columns.GetColumnById(id);
                    if (other != null)
                    {
                        other.Sort = Sort.None;
                    }
                }

                SortOrdering.Clear();
            }

            SortOrdering.Remove(col.Id);
            col.Sort = sort;
            if (sort != Sort.None)
            {
                SortOrdering.Add(col.Id);
            }

            Reload();
        }

        public void FilterAddFirst(BaseColumn col, SearchComparer comparer, object value)
        {
            if (col == null)
            {
                throw new ArgumentNullException("col");
            }

            Struttura.FilterAddFirst(col.FieldName, comparer, value);
            col.FilterEnabled = true;
        }

        public void FilterAddSecond(SearchLogicalOperators logicalOperator, BaseColumn col, SearchComparer comparer, object value)
        {
            if (col == null)
            {
                throw new ArgumentNullException("col");
            }

            Struttura.FilterAddOthers(logicalOperator, col.FieldName, comparer, value);
        }

        public void FilterClear(BaseColumn col)
        {
            if (col == null)
            {
                throw new ArgumentNullException("col");
            }

            Struttura.FilterClear(col.FieldName);
            col.FilterEnabled = false;
        }

        public void FilterClearAll()
        {
            Struttura.FiltriInterfacciaClear();
            foreach (var col in Columns)
            {
                col.FilterEnabled = false;
            }
        }

        /// <summary>
        /// Shows the column's filters on the client.
        /// </summary>
        public void OpenFilter(BaseColumn col)
        {
            if (col == null)
            {
                throw new ArgumentNullException("col");
            }

            Controller.SendColumnFiltri(col);
        }

        /// <summary>
        /// Groups the rows by the column, at the position among the group columns.
        /// </summary>
        public void GroupAdd(BaseColumn col, long position)
        {
            if (col == null)
            {
                throw new ArgumentNullException("col");
            }

            Group.Remove(col.Id);
            Group.Insert((int)Math.Max(0, Math.Min(position, Group.Count)), col.Id);
            Reload();
        }

        public void GroupRemove(BaseColumn col)
        {
            if (col == null)
            {
                throw new ArgumentNullException("col");
            }

            Group.Remove(col.Id);
            Reload();
        }

        /// <summary>
        /// Finds the position-th row whose text in the focused column (else the first visible
        /// column) starts with the text typed so far, and shows the text on the client.
        /// </summary>
        public IRow AutosearchStart(string text, int position)
        {
            AutoSearchText = text ?? string.Empty;
            AutoSearchPosition = Math.Max(0, position);

            var data = Data;
            var column = ColumnFocused ?? Columns.Where(c => c.Visible).OrderBy(c => c.Position).FirstOrDefault();
            if (data == null || column == null || !data.AutoSearchEnabled)
            {
                return null;
            }

            var row = data.FindRowStartWith(column, AutoSearchText, AutoSearchPosition);
            if (row != null && IsActive)
            {
                Controller.SendAutoSearchText(row, column, AutoSearchText);
            }

            return row;
        }

        #endregion

        #region descriptions

        /// <summary>
        /// The title of the field's column, or the data's description of the field.
        /// </summary>
        public string GetDescriptionByFieldName(string fieldName)
        {
            var col = Columns.GetColumnByFieldName(fieldName);
            if (col != null)
            {
                return col.Title;
            }

            return Data == null ? fieldName : Data.GetFieldDescription(fieldName);
        }

        /// <summary>
        /// The text shown for the value in the field's column (a lookup column shows its listed
        /// description).
        /// </summary>
        public string GetValueDescriptionByFieldName(string propertyName, object value)
        {
            var text = Convert.ToString(value);
            var col = Columns.GetColumnByFieldName(propertyName);
            string description;
            if (col != null && col.Values != null && text != null && col.Values.TryGetValue(text, out description))
            {
                return description;
            }

            return text;
        }

        #endregion

        #region menus

        /// <summary>
        /// The menu of a cell: open or close the groups, export.
        /// </summary>
        public void SetMenuCell(long rowId, int columnId)
        {
            SetCellChange(rowId, columnId);
            var row = Data == null ? null : Data.GetRowById(rowId);
            var menu = new List<KeyValuePair<string, Action>>();
            if (IsGrouped() && row != null)
            {
                menu.Add(Item("Espandi ramo", () => Controller.SendRowStatusRamo(TreeStatus.Expanded, row)));
                menu.Add(Item("Comprimi ramo", () => Controller.SendRowStatusRamo(TreeStatus.Collapsed, row)));
                menu.Add(Item("Espandi livello", () => Controller.SendRowsStatusLevel(TreeStatus.Expanded, row.Level)));
                menu.Add(Item("Comprimi livello", () => Controller.SendRowsStatusLevel(TreeStatus.Collapsed, row.Level)));
                menu.Add(Item("Espandi tutto", () => Controller.SendRowsStatusAll(TreeStatus.Expanded)));
                menu.Add(Item("Comprimi tutto", () => Controller.SendRowsStatusAll(TreeStatus.Collapsed)));
            }

            menu.Add(Item(AutoSearch ? "Disattiva ricerca veloce" : "Attiva ricerca veloce", () => AutoSearch = !AutoSearch));
            ShowMenu(menu);
        }

        /// <summary>
        /// The menu of a column header: hide it, its filters, the panels, the footer, the layout.
        /// </summary>
        public void SetMenuCol(int columnId)
        {
            var col = Columns.GetColumnById(columnId);
            if (col == null)
            {
                return;
            }

            var menu = new List<KeyValuePair<string, Action>>
            {
                Item("Nascondi colonna", () =>
                {
                    col.Visible = false;
                    Controller.SendColumnVisible(col, false);
                }),
                Item("Filtro", () => OpenFilter(col)),
                Item("Filtro personalizzato", () =>
                {
                    var command = FilterPersonalizeClickCommand;
                    if (command != null && command.CanExecute(col))
                        command.Execute(col);
                }),
                Item("Rimuovi tutti i filtri", () =>
                {
                    FilterClearAll();
                    var command = FilterResetCommand;
                    if (command != null && command.CanExecute(this))
                        command.Execute(this);
                    Reload();
                }),
                Item(PanelGrouping ? "Nascondi pannello raggruppamenti" : "Mostra pannello raggruppamenti", () =>
                {
                    PanelGrouping = !PanelGrouping;
                    Controller.SendPanelGroupVisible(PanelGrouping);
                }),
                Item(PanelBands ? "Nascondi bande" : "Mostra bande", () =>
                {
                    PanelBands = !PanelBands;
                    Controller.SendPanelBands(PanelBands);
                }),
                Item(ShowFooter ? "Nascondi totali" : "Mostra totali", () =>
                {
                    ShowFooter = !ShowFooter;
                    Controller.SendFooterVisible(ShowFooter);
                })
            };

            if (LayoutManager.IsEnabled)
            {
                menu.Add(Item("Salva layout", () => LayoutManager.SaveUser(Struttura)));
                menu.Add(Item("Layout standard", () =>
                {
                    var standard = LayoutManager.LoadStandard();
                    if (standard != null)
                    {
                        Struttura = (GridLayout)standard.Clone();
                        Controller.SendLayout();
                    }
                }));
            }

            ShowMenu(menu);
        }

        /// <summary>
        /// The menu of a band header: fix it on a side, or hide it.
        /// </summary>
        public void SetMenuBand(int bandId)
        {
            var band = Bands.GetBandById(bandId);
            if (band == null)
            {
                return;
            }

            var menu = new List<KeyValuePair<string, Action>>
            {
                Item("Fissa a sinistra", () =>
                {
                    band.Lock = band.Lock == Position.Left ? Position.None : Position.Left;
                    Controller.SendBandFissa(band);
                }),
                Item("Fissa a destra", () =>
                {
                    band.Lock = band.Lock == Position.Right ? Position.None : Position.Right;
                    Controller.SendBandFissa(band);
                }),
                Item("Nascondi banda", () =>
                {
                    band.Visible = false;
                    Controller.SendBandVisible(band, false);
                })
            };
            ShowMenu(menu);
        }

        /// <summary>
        /// The menu of a column footer: the total to show (sum, count, max, min, average, none).
        /// </summary>
        public void SetMenuColFooter(int columnId)
        {
            var col = Columns.GetColumnById(columnId);
            if (col == null)
            {
                return;
            }

            var menu = Enum.GetValues(typeof(GridFooterCalc)).Cast<GridFooterCalc>()
                .Select(calc => Item(calc.ToString(), () =>
                {
                    col.Footer = calc;
                    Controller.SendFooterColumnVisible(col);
                }))
                .ToList();
            ShowMenu(menu);
        }

        private static KeyValuePair<string, Action> Item(string caption, Action action)
        {
            return new KeyValuePair<string, Action>(caption, action);
        }

        /// <summary>
        /// Opens a context menu whose entries run the actions.
        /// </summary>
        private void ShowMenu(IEnumerable<KeyValuePair<string, Action>> entries)
        {
            if (!IsActive)
            {
                return;
            }

            var menu = ContextMenu;
            menu.RemoveMenuItems();
            foreach (var entry in entries)
            {
                var action = entry.Value;
                menu.AddMenuItem(new TMSContextMenuItem { Caption = entry.Key, Command = new Models.DelegateCommand(action) });
            }

            menu.Show();
        }

        #endregion

        protected override void DisposeManagedResources()
        {
            var data = Data;
            if (data != null)
            {
                data.UnsetGrid();
            }

            base.DisposeManagedResources();
        }
    }
}
