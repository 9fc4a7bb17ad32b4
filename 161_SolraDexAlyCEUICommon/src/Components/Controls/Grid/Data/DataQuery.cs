/*
 * Supplies grid rows from a QueryDescriptor run through FrameworkServices.QueryManager, either
 * fetched page by page from the server or taken from one full load held in memory. PrepareData
 * drives each reload: it resets the cached state, rebuilds the filter clauses from the grid, and
 * then either writes the sort order into the descriptor for server paging or loads DatiTotali and
 * sorts and groups it locally. GetPage and GetRowById fetch server pages lazily, record them in
 * PagesRequests and give rows sequential ids by page. Each created row subscribes to
 * PropertyChanged on its external object, so entity edits mark matching visible columns as
 * changed.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Helpers;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data
{
    public class DataQuery : DataCommon
    {
        #region Private field

        private QueryDescriptor _queryDescriptor;
        /// <summary>
        /// Cache of the full unpaged result. Null means it has not been loaded yet, and SetupInit
        /// relies on that to decide whether to drop event subscriptions.
        /// </summary>
        private IEnumerable<IRow> _datiTotali;
        /// <summary>
        /// Clone taken each time QueryDesc is set. SetupSort copies its sorted nodes back when the
        /// grid has no sort ordering of its own.
        /// </summary>
        private QueryDescriptor _queryDescriptorOriginale;
        /// <summary>
        /// Cached result of Count. The value -1 means it has not been computed yet; SetupInit
        /// resets it to -1.
        /// </summary>
        private long _rowNumber = -1;

        /// <summary>
        /// Nothing in this class sets this back to true. Once a custom query, the full load,
        /// editing or grouping turns it off, pages are served from memory.
        /// </summary>
        protected bool PaginationServerEnabled = true;

        #endregion

        #region Constructors
        /// <summary>
        /// Assigning QueryDesc goes through its setter, which takes the clone and clears cached
        /// data before PagesRequests exists.
        /// </summary>
        public DataQuery(QueryDescriptor queryDescriptor)
        {
            QueryDesc = queryDescriptor;
            PageItemForSql = 30;
            PagesRequests = new List<int>();
            if (QueryDesc.IsCustomQuery)
                PaginationServerEnabled = false;
        }
        #endregion

        #region Properties
        public int PageItemForSql { get; set; }
        #endregion

        #region Public methods

        /// <summary>
        /// Grouped grids count the in-memory tree, building it first with PrepareData(false) if
        /// needed. Otherwise the query manager runs a count query. Either result is cached until
        /// SetupInit resets it.
        /// </summary>
        public override long Count()
        {
            if (_rowNumber == -1)
            {
                if (Grid != null && Grid.IsGrouped())
                {
                    if (DatiAttuali == null)
                        PrepareData(false);
                    _rowNumber = CountChilds(DatiAttuali);
                }
                else
                {
                    _rowNumber = QueryExecuteCount(QueryDesc);
                }
            }
            return _rowNumber;
        }

        /// <summary>
        /// Each call adds one for its own level, recurses into grouping rows and adds its plain
        /// rows. Example: two groups of three leaves each give 1+3=4 per group, and the top call
        /// returns 1+4+4+0=9.
        /// </summary>
        private long CountChilds(IEnumerable<IRow> righe)
        {
            long tmp = 1;
            foreach (IRow rigaDati in righe.Where(r => r.IsGrouping()))
                tmp += CountChilds(rigaDati.Children);
            return tmp + righe.Count(r => !r.IsGrouping());
        }

        private QueryResult QueryExecute(QueryDescriptor descriptor)
        {
            return FrameworkServices.QueryManager.Execute(descriptor);
        }

        private long QueryExecuteCount(QueryDescriptor descriptor)
        {
            return FrameworkServices.QueryManager.ExecuteCount(descriptor);
        }

        /// <summary>
        /// Pages are numbered from 1 here. GetPageProgress converts them to zero-based page numbers
        /// for the query.
        /// </summary>
        public override IList<IRow> GetPage(int page)
        {
            if (page < 0)
                throw new ArgumentOutOfRangeException("page", page, "page non può essere negativo");

            if (PaginationServerEnabled)
                return GetPageProgress(page).ToList();

            return GetPageStatic(page);
        }

        /// <summary>
        /// Walks ids by PageCountItem rather than PageItemForSql. For page 2 with PageCountItem 30
        /// it reads ids 31 to 60 and skips ids that return null, so a last page can be shorter.
        /// </summary>
        private IList<IRow> GetPageStatic(int page)
        {
            long daId = ((page - 1) * PageCountItem) + 1;
            long aId = page * PageCountItem;
            var rows = new List<IRow>();
            for (long i = daId; i <= aId; i++)
            {
                var tmp = GetRowById(i);
                if (tmp != null)
                    rows.Add(tmp);
            }
            return rows;
        }

        /// <summary>
        /// Queries a page only the first time it is asked for. Example: page 3 with PageItemForSql
        /// 30 sends PageNumber 2 and PageSize 30, then reads ids 61 to 90, clipped to Count().
        /// </summary>
        private IEnumerable<IRow> GetPageProgress(int page)
        {
            var tmpPageToQuery = page - 1;
            if (!PagesRequests.Contains(tmpPageToQuery))
            {
                QueryDesc.PageNumber = tmpPageToQuery;
                QueryDesc.PageSize = PageItemForSql;
                var results = QueryExecute(QueryDesc);
                // Rows are numbered from the PageNumber that the result reports, not from the one
                // requested.
                AddRowsByQueryResult(results.Data, results.PageNumber);
                PagesRequests.Add(tmpPageToQuery);
            }

            long daId = ((page - 1) * PageItemForSql) + 1;
            long aId = page * PageItemForSql;
            // Count() may run a count query the first time it is called.
            if (aId > Count())
                aId = Count();
            var rows = new List<IRow>();
            for (long i = daId; i <= aId; i++)
            {
                var tmp = base.GetRowById(i);
                if (tmp != null)
                    rows.Add(tmp);
            }
            return rows;
        }

        /// <summary>
        /// Rejects ids below 1. A miss in the loaded rows triggers a page fetch only under server
        /// paging and only within Count(). Example: id 45 with page size 30 gives ceiling(1.5)=2,
        /// so GetPage(2) loads ids 31 to 60 before the second lookup.
        /// </summary>
        public override IRow GetRowById(long id)
        {
            if (id < 1)
                throw new ArgumentException("id riga deve essere maggiore di 0", "id");

            var ret = base.GetRowById(id);
            if (ret != null)
                return ret;

            if (PaginationServerEnabled && id <= Count())
            {
                // Dividing as decimal keeps the fraction, so Math.Ceiling can round a partial page
                // up.
                var tmpPage = (int)Math.Ceiling(id / (decimal)PageItemForSql);
                GetPage(tmpPage);
                return base.GetRowById(id);
            }
            return null;
        }

        private void SetupInit()
        {
            // Rows of a cached full load are reused and keep their subscriptions.
            if (_datiTotali == null)
                ClearEvents();
            // Resets the row id map, current rows, requested pages and cached count, so the next
            // Count and GetPage start from scratch.
            Rowids = new Dictionary<long, IRow>();
            DatiAttuali = new List<RowQuery>();
            PagesRequests.Clear();
            _rowNumber = -1;
        }

        /// <summary>
        /// Reading DatiTotali runs the full query on first access and switches off server paging.
        /// </summary>
        public override IEnumerable<IRow> GetAllRows()
        {
            return DatiTotali;
        }

        public override IEnumerable<IRow> GetDatiAttuali()
        {
            return DatiAttuali;
        }

        /// <summary>
        /// Adds a column only for select elements whose alias has no column yet, and marks it as
        /// generated. MultiBand mapping gives each entity its own band; otherwise the column goes
        /// to the default band.
        /// </summary>
        public override void SetAutoLayout(GridLayout gridLayout, TMSGrid grid)
        {
            gridLayout.Bands.Clear();
            ColumnCollection cols = gridLayout.Cols;
            // Called before the loop, so the loop sees SelectList as the key setup leaves it.
            if (QueryDesc.WithHiddenKey)
                FrameworkServices.QueryManager.SetEntityKey(QueryDesc, QueryDesc.Root);

            foreach (QueryDescriptorSelectElement selectElement in QueryDesc.SelectList)
            {
                var alias = selectElement.Node.Alias;
                if (cols.GetColumnByFieldName(alias) == null)
                {
                    var col = cols.Add(selectElement, (BaseBand)null);
                    col.GeneratedAutomatic = true;
                    if (grid.BandsMapping == TMSGrid.BandsAutoMapping.MultiBand)
                        col.Band = gridLayout.Bands.AddOrGet(selectElement.Node.EntityDescriptor);
                    else
                        col.Band = gridLayout.Bands.GetDefaultBand();
                }
            }
        }

        /// <summary>
        /// Lookup columns return their own value list. Other columns collect distinct display
        /// values from the full data set, keyed by their text with null mapped to an empty key; for
        /// duplicate keys the first row wins.
        /// </summary>
        public override IDictionary<string, string> GetListValuesByColumn(BaseColumn col)
        {
            if (col.ColType == TMSGrid.ColumnType.Lookup)
                return col.Values;

            var dict = new Dictionary<string, string>();
            foreach (var row in GetAllRows())
            {
                var tmpDisplay = row.GetDisplayValue(col);
                var tmpValue = tmpDisplay == null ? string.Empty : tmpDisplay.ToString();
                if (!dict.ContainsKey(tmpValue))
                    dict.Add(tmpValue, row.GetDisplayValue(col));
            }
            return dict;
        }
        
        /// <summary>
        /// Only checks that the alias exists in the select list.
        /// </summary>
        public override bool HasFieldAndVisible(string fieldName)
        {
            return GetQueryNode(fieldName) != null;
        }

        private QueryDescriptorSelectElement GetQueryNode(string fieldName)
        {
            var ret = QueryDesc.SelectList.FirstOrDefault(s => s.Alias == fieldName);
            if (ret == null && LogManager.Current.IsDebugEnabled())
                LogManager.Current.Debug("GetQueryNode node not found for fieldName '{0}'", fieldName);
            return ret;
        }

        public override string GetFieldDescription(string fieldName)
        {
            var node = GetQueryNode(fieldName);
            if (node != null && node.Node != null)
                return node.Node.Description;
            return string.Empty;
        }

        /// <summary>
        /// Content must be a QueryResultDataRow. Each created row adds a PropertyChanged handler,
        /// which ClearEvents or RemoveEvent must later remove.
        /// </summary>
        protected override IRow CreateRow(long id, object content, int level, string fieldGroup = "")
        {
            var value = content as QueryResultDataRow;
            if (value == null)
                throw new ArgumentException("il RowQuery deve avere un oggetto QueryResultDataRow come risultato");
            AddEvent(value);
            return new RowQuery(id, value, level, fieldGroup);
        }


        /// <summary>
        /// Turns off server paging and rebuilds DatiAttuali as a group tree, starting at level -1
        /// with a running index passed by reference.
        /// </summary>
        protected virtual void SetupGrouped()
        {
            if (Grid == null)
                throw new ArgumentNullException("griglia non settata");

            if (Grid.IsGrouped())
            {
                PaginationServerEnabled = false;
                long index = 0;
                DatiAttuali = GetDatiGroupedByRows(DatiAttuali, -1, ref index);
            }
        }

        /// <summary>
        /// Sorts the in-memory rows only when the grid has columns in its sort ordering.
        /// </summary>
        private void SetupSortCollection()
        {
            if (Grid == null)
                throw new ArgumentNullException("griglia non settata");

            if (Grid.SortOrdering.Any())            
                DatiAttuali = SetupSortInternal(DatiAttuali.ToList());            
        }

        /// <summary>
        /// Clears the descriptor's sort first, so orders from earlier calls do not add up. Without
        /// a grid sort the original descriptor's order is restored; otherwise each sorted column is
        /// matched to a select element by FieldName and alias. Any missing node or column throws.
        /// </summary>
        private void SetupSort()
        {
            if (Grid == null)
                throw new ArgumentNullException("griglia non settata");

            var tmp = QueryDesc.SelectList;
            QueryDesc.SortClear();
            if (!Grid.SortOrdering.Any())
            {
                foreach (var node in _queryDescriptorOriginale.SortedNodes)
                {
                    var selectNode = QueryDesc.SelectList.Find(node.Node);
                    if (selectNode == null)
                        throw new Exception("nodo in filtro non trovato nel queryDescriptor");
                    selectNode.SetOrder(node.OrderType, node.OrderPriority);
                }
            }
            else
            {
                int sortPriority = 0;
                foreach (int actualSort in Grid.SortOrdering)
                {
                    var col = Grid.Columns.GetColumnById(actualSort);
                    if (col == null)
                        throw new Exception(string.Format("colonna in filtro non trovato nel queryDescriptor, idCol:{0}", actualSort));
                    // Columns whose Sort is neither Asc nor Desc get OrderTypes.None.
                    var orderType = col.Sort == TMSGrid.Sort.Asc ? OrderTypes.Ascending: col.Sort == TMSGrid.Sort.Desc ? OrderTypes.Descending : OrderTypes.None;
                    QueryDescriptorSelectElement nodeColumn = null;
                    var fieldName = col.FieldName;
                    foreach (var item in tmp)
                    {
                        if (Equals(item.Alias, fieldName))
                        {
                            nodeColumn = item;
                            break;
                        }
                    }

                    if (nodeColumn == null)
                        throw new Exception(string.Format("fieldName della colonna in ordinamento non trovato nel queryDescriptor, fieldName:{0}", fieldName));
                    // The position in SortOrdering is used as the sort priority.
                    nodeColumn.SetOrder(orderType, sortPriority);
                    // Example: SortOrdering [5, 2] gives column 5 priority 0 and column 2 priority
                    // 1.
                    sortPriority++;
                }
            }
        }        

        /// <summary>
        /// Ids continue from pageNumber * PageItemForSql. Page 2 with size 30 yields ids 61, 62 and
        /// so on. Ids already in Rowids are skipped, so querying the same page twice keeps the
        /// first rows.
        /// </summary>
        private void AddRowsByQueryResult(QueryResultData dati, long pageNumber)
        {
            long rowId = pageNumber * PageItemForSql;
            foreach (var reader in dati)
            {
                rowId++;
                if (Rowids.ContainsKey(rowId))
                {
                    if (LogManager.Current.IsDebugEnabled())
                        LogManager.Current.Debug("id riga già presente, ho fatto due volte la query");
                    continue;
                }

                var row = CreateRow(rowId, reader, 0);
                Rowids.Add(rowId, row);
            }
        }

        #endregion

        #region DataQuery

        /// <summary>
        /// The first read loads every row with PageSize 0, numbering ids from 1. If server paging
        /// was on, it is switched off and the grid is reloaded so it reads from memory. These rows
        /// are kept in the list, not in Rowids.
        /// </summary>
        public IEnumerable<IRow> DatiTotali
        {
            get
            {
                if (_datiTotali == null)
                {
                    // Drops the handlers of paged rows before new rows subscribe.
                    ClearEvents();
                    QueryDesc.PageSize = 0;
                    var dati = QueryExecute(QueryDesc);
                    long id = 1;
                    var rows = new List<IRow>();
                    foreach (var rowData in dati.Data)
                    {
                        var row = CreateRow(id, rowData, 0);
                        rows.Add(row);
                        id++;
                    }
                    _datiTotali = rows;

                    if (PaginationServerEnabled)
                    {
                        PaginationServerEnabled = false;
                        if (Grid != null)
                            Grid.Reload();
                    }
                }
                return _datiTotali;
            }
            protected set { _datiTotali = value; }
        }

        /// <summary>
        /// Nulls both caches, so the next read of DatiTotali runs the query again.
        /// </summary>
        protected void ClearData()
        {
            DatiTotali = null;
            DatiAttuali = null;
        }

        /// <summary>
        /// Only rows in Rowids are unsubscribed.
        /// </summary>
        private void ClearEvents()
        {
            if (Rowids != null && Rowids.Any())
            {
                foreach (var row in Rowids.Values)
                {
                    RemoveEvent(row);
                }
            }
        }
        /// <summary>
        /// Subscribes only when the row's external object implements INotifyPropertyChanged.
        /// </summary>
        private void AddEvent(QueryResultDataRow queryResultDataRow)
        {
            var notifier = queryResultDataRow.ExternalObject as INotifyPropertyChanged;
            if(notifier != null)
                notifier.PropertyChanged +=OnPropertyChanged;
        }

        private void RemoveEvent(IRow row)
        {
            var resultRow = row.GetContent() as QueryResultDataRow;
            if (resultRow != null)
            {
                var notifier = resultRow.ExternalObject as INotifyPropertyChanged;
                if (notifier != null)
                    notifier.PropertyChanged -= OnPropertyChanged;
            }
        }
        /// <summary>
        /// Setting a descriptor replaces the sort baseline with a fresh clone and discards cached
        /// rows.
        /// </summary>
        public QueryDescriptor QueryDesc
        {
            get { return _queryDescriptor; }
            set
            {
                _queryDescriptor = value;
                _queryDescriptorOriginale = (QueryDescriptor)_queryDescriptor.Clone();
                ClearData();
            }
        }
        public IEnumerable<IRow> DatiAttuali { get; protected set; }
        /// <summary>
        /// Zero-based page numbers that have already been queried, checked by GetPageProgress to
        /// avoid repeat queries.
        /// </summary>
        private List<int> PagesRequests { get; set; }

        /// <summary>
        /// Removes Filter-type clauses left by earlier calls so filters do not stack. It then
        /// clears grid filters on properties missing from the select list, and adds the interface
        /// filters and the additional filters.
        /// </summary>
        private void SetupFilters()
        {
            if(Grid == null)
                throw new ArgumentNullException("griglia non settata");

            // The matches are copied with ToList before removal, so the collection is not modified
            // while being enumerated.
            foreach (IQueryDescriptorClause clause in QueryDesc.ClauseRoot.Children.Where(p => p.FilterType == FilterType.Filter).ToList())
                QueryDesc.ClauseRoot.Children.Remove(clause);
            var tmp = Grid.Struttura.FiltriInterfacciaCopy.ExpressionList;
            var toDel = new List<string>();
            //Rimuovo le propieta inesistenti
            foreach (var node in tmp)
            {
                // Each entry is cast to SearchGroup, and its first expression to SearchElement.
                var first = ((SearchGroup)node).ExpressionList.FirstOrDefault();
                var ele = (SearchElement)first;
                if (!HasFieldAndVisible(ele.PropertyName))
                    toDel.Add(ele.PropertyName);
            }
            foreach (var del in toDel)
                Grid.Struttura.FilterClear(del);

            QueryDescriptorHelper.AddFilters(QueryDesc.ClauseRoot, Grid.Struttura.FiltriInterfacciaCopy, FilterType.Filter);
            QueryDescriptorHelper.AddFilters(QueryDesc.ClauseRoot, Grid.Struttura.FiltriAggiuntivi, FilterType.Filter);
        }

        /// <summary>
        /// Order matters: caches are cleared and reset before the filters are rebuilt, and paging
        /// is decided only after that. Editable or grouped grids force the in-memory path, where
        /// sorting happens before grouping.
        /// </summary>
        public override void PrepareData(bool dataChanged)
        {
            if (Grid == null)
                throw new ArgumentNullException("griglia non settata");

            if (dataChanged)
                ClearData();

            SetupInit();
            SetupFilters();

            if(PaginationServerEnabled)
            {
                if (Grid.Editable || Grid.IsGrouped())
                    PaginationServerEnabled = false;
            }

            if (!PaginationServerEnabled)
            {
                //non posso passare per il database quindi ho tutti i dati
                DatiAttuali = DatiTotali;
                SetupSortCollection();
                if (Grid.IsGrouped())
                    SetupGrouped();
                else
                    SetupEnd();
            }
            else
            {
                SetupSort();
                SetupEnd();
            }
        }

        /// <summary>
        /// A direct property change refreshes the one matching visible column. A relation change
        /// refreshes every visible column of the dependent entity. Senders that are not BaseEntity
        /// are ignored.
        /// </summary>
        private void OnPropertyChanged(object sender, PropertyChangedEventArgs args)
        {
            if (sender == null || Grid == null)
                return;
            var currentEntity = sender as BaseEntity;
            if (currentEntity == null)
                return;
            var propDesc = currentEntity.FindPropertyDescriptor(args.PropertyName);
            List<BaseColumn> toRefresh = null;
            if (propDesc != null)
            {
                var col = FindColumn(propDesc.EntityName, propDesc.PropertyName);
                if (col != null)
                    toRefresh = new List<BaseColumn> {col};                
            }
            else
            {
                var propDescRel = currentEntity.FindRelationDescriptor(args.PropertyName);

                if (propDescRel != null && propDescRel.DependentEntityDescriptor != null)
                    toRefresh = FindColumns(propDescRel.DependentEntityDescriptor.EntityName);
            }
            if(toRefresh!= null && toRefresh.Any())
            {
                foreach (var baseColumn in toRefresh)
                {
                    var tmpRow = GetRowByEntity(currentEntity);
                    if (tmpRow != null)
                        Grid.SetDataChange(tmpRow, baseColumn);
                }
            }
        }

        /// <summary>
        /// Linear scan of Rowids comparing by reference. It assumes every row holds a
        /// QueryResultDataRow whose external object is a BaseEntity.
        /// </summary>
        private IRow GetRowByEntity(BaseEntity content)
        {
            foreach (IRow row in Rowids.Values)
            {
                var tmp = (BaseEntity)((QueryResultDataRow) row.GetContent()).ExternalObject;
                if(ReferenceEquals(content, tmp))
                    return row;
            }
            return null;
        }

        /// <summary>
        /// Returns the first visible property column matching both the entity and property names,
        /// or null.
        /// </summary>
        private BaseColumn FindColumn(string entityName, string propertyName)
        {
            foreach (BaseColumn column in Grid.Columns.Where(c => c.Visible))
            {
                var tmp = column as IPropertyColumn;
                if (tmp != null && tmp.PropertyDescriptor != null)
                {
                    if (tmp.PropertyDescriptor.EntityName == entityName && tmp.PropertyDescriptor.PropertyName == propertyName)
                        return column;
                }
            }
            return null;
        }

        /// <summary>
        /// Returns an empty list when no visible column belongs to the entity.
        /// </summary>
        private List<BaseColumn> FindColumns(string entityName)
        {
            var toRefresh = new List<BaseColumn>();
            foreach (BaseColumn column in Grid.Columns.Where(c => c.Visible))
            {
                var tmp = column as IPropertyColumn;
                if (tmp != null && tmp.PropertyDescriptor != null)
                {
                    if (tmp.PropertyDescriptor.EntityName == entityName)
                        toRefresh.Add(column);                    
                }
            }
            return toRefresh;
        }

        /// <summary>
        /// Removes the handlers that CreateRow added to rows still in Rowids.
        /// </summary>
        protected override void UnsetData()
        {
            ClearEvents();
        }

        #endregion
    }
}
