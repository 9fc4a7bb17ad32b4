namespace SolraDex.AlyCE.UI.Common.Forms
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Linq;

    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Query.Helpers;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.UI.Common.Components.Controls;
    using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
    using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
    using SolraDex.AlyCE.UI.Common.Extensibility;
    using SolraDex.AlyCE.UI.Common.Helpers;
    using SolraDex.AlyCE.UI.Common.Services;

    using QueryBuilderInfo = SolraDex.AlyCE.UI.Common.Models.QueryBuilderInfoDTO;
    using LookupFilter = SolraDex.AlyCE.UI.Common.Models.LookupFilter;
    using RangeValuesList = SolraDex.AlyCE.UI.Common.Models.RangeValuesList;
    using RangeValueItem = SolraDex.AlyCE.Protocol.RangeValueItem;
    using SearchComparer = SolraDex.AlyCE.Common.SearchComparer;

    /// <summary>
    /// View model of <see cref="QueryBuilderForm"/>: the tree of the lookup's entity and its
    /// relations, the properties of the focused entity, the selected properties in their order
    /// (each visible or hidden) and the filters keyed by a running counter. Export writes them back
    /// into the current query descriptor and publishes it under the lookup's name.
    /// </summary>
    internal class QueryBuilderFormViewModel : BaseLookupFormViewModel
    {
        // Field names of the form's grid columns.
        private const string DescriptionCol = "Descrizione";
        private const string EntityNameCol = "EntityNameCol";
        private const string PropertyNameCol = "PropertyNameCol";
        private const string PropertyDescriptionCol = "PropertyDescriptionCol";
        private const string PropertyAddCol = "PropertyAddCol";
        private const string PropertyAliasCol = "PropertyAliasCol";
        private const string SelectCol = "SelectCol";
        private const string SelectAliasCol = "SelectAliasCol";
        private const string SelectRemoveCol = "SelectRemoveCol";

        /// <summary>
        /// The export marker the lookup waits for (see LookupInfoWrapper).
        /// </summary>
        private const string QueryBuilderExport = "___QUERY_BUILDER_EXPORT___";

        private readonly IUIService _uiService;
        private readonly ObservableDictionary<int, LookupFilter> _whereItems;
        private readonly RangeValuesList _comparersList;

        /// <summary>
        /// The selected properties in select-list order: alias and visibility.
        /// </summary>
        private readonly List<SelectItem> _selectList;

        private int _counter;
        private IData _treeData;
        private IRow _treeRowFocused;
        private IData _propertyData;
        private IRow _propertyRow;
        private IData _selectListData;
        private IRow _selectListRow;
        private ICellEdit _selectCellEdit;
        private int _selectedLogicalOperator;

        public QueryBuilderFormViewModel(IUIService uiService, QueryBuilderInfo lookupInfo)
            : base(uiService, lookupInfo)
        {
            _uiService = uiService;
            _whereItems = new ObservableDictionary<int, LookupFilter>();
            _selectList = new List<SelectItem>();

            // Same list as the earlier query builder: numeric value as text, enum name as
            // description.
            _comparersList = new RangeValuesList();
            foreach (int item in Enum.GetValues(typeof(SearchComparer)))
            {
                _comparersList.Add(new RangeValueItem { Value = Convert.ToString(item), Description = Enum.GetName(typeof(SearchComparer), item) });
            }
        }

        /// <summary>
        /// The form (the UI service) builds and removes the filter boxes.
        /// </summary>
        private IQueryBuilderService Buildr
        {
            get { return (IQueryBuilderService)_uiService; }
        }

        #region Bound properties

        public IData TreeData
        {
            get { return _treeData; }
        }

        public IRow TreeRowFocused
        {
            get { return _treeRowFocused; }
            set
            {
                if (Equals(_treeRowFocused, value)) return;

                using (MessageContext())
                {
                    _treeRowFocused = value;
                    NotifyPropertyChanged("TreeRowFocused");

                    var content = value == null ? null : value.GetContent() as NodeContent;
                    if (content != null)
                    {
                        _propertyData = CreatePropertyData(content.Node);
                        _propertyRow = null;
                        NotifyPropertyChanged("PropertyData");
                    }
                }
            }
        }

        public IData PropertyData
        {
            get { return _propertyData; }
        }

        public IRow PropertyRow
        {
            get { return _propertyRow; }
            set
            {
                if (Equals(_propertyRow, value)) return;

                using (MessageContext())
                {
                    _propertyRow = value;
                    NotifyPropertyChanged("PropertyRow");
                }
            }
        }

        public IData SelectListData
        {
            get { return _selectListData; }
        }

        public IRow SelectListRow
        {
            get { return _selectListRow; }
            set
            {
                if (Equals(_selectListRow, value)) return;

                using (MessageContext())
                {
                    _selectListRow = value;
                    NotifyPropertyChanged("SelectListRow");
                }
            }
        }

        /// <summary>
        /// An edit in the select list's check column shows or hides that property in the result.
        /// </summary>
        public ICellEdit SelectCellEdit
        {
            get { return _selectCellEdit; }
            set
            {
                _selectCellEdit = value;
                if (value == null || value.Column == null || value.Column.FieldName != SelectCol) return;

                var item = Find(AliasOf(value.Row, SelectAliasCol));
                if (item == null) return;

                using (MessageContext())
                {
                    item.Visible = Convert.ToBoolean(value.Value);
                    RefreshSelectList();
                }
            }
        }

        /// <summary>
        /// The checked radio button: 0 is AND, 1 is OR. New filters are joined with it.
        /// </summary>
        public int SelectedLogicalOperator
        {
            get { return _selectedLogicalOperator; }
            set
            {
                if (_selectedLogicalOperator == value) return;

                using (MessageContext())
                {
                    _selectedLogicalOperator = value;
                    NotifyPropertyChanged("SelectedLogicalOperator");
                }
            }
        }

        public ObservableDictionary<int, LookupFilter> WhereItems
        {
            get { return _whereItems; }
        }

        public RangeValuesList ComparersList
        {
            get { return _comparersList; }
        }

        #endregion

        #region Commands

        public void AddPropertyToSelectList()
        {
            if (PropertyRow == null) return;

            AddToSelectList(AliasOf(PropertyRow, PropertyAliasCol));
        }

        public void AddPropertyImageGrid(object cell)
        {
            var clicked = cell as ICell;
            if (clicked == null || clicked.Row == null) return;

            AddToSelectList(AliasOf(clicked.Row, PropertyAliasCol));
        }

        public void RemovePropertyFromSelectList(object cell)
        {
            var clicked = cell as ICell;
            if (clicked == null || clicked.Row == null) return;

            var item = Find(AliasOf(clicked.Row, SelectAliasCol));
            if (item == null) return;

            using (MessageContext())
            {
                _selectList.Remove(item);
                _selectListRow = null;
                RefreshSelectList();
                NotifyPropertyChanged("SelectListRow");
            }
        }

        public bool CanMoveUp()
        {
            return IndexOfFocused() > 0;
        }

        public void MoveUp()
        {
            if (!CanMoveUp()) return;

            Move(IndexOfFocused(), -1);
        }

        public bool CanMoveDown()
        {
            var index = IndexOfFocused();
            return index >= 0 && index < _selectList.Count - 1;
        }

        public void MoveDown()
        {
            if (!CanMoveDown()) return;

            Move(IndexOfFocused(), 1);
        }

        public bool CanAddAvailableFieldToWhereItems()
        {
            return Find(AliasOf(SelectListRow, SelectAliasCol)) != null;
        }

        /// <summary>
        /// Adds the focused selected property as a filter, joined with the chosen AND/OR.
        /// </summary>
        public void AddAvailableFieldToWhereItems()
        {
            if (!CanAddAvailableFieldToWhereItems()) return;

            var alias = AliasOf(SelectListRow, SelectAliasCol);
            QueryDescriptorNode node = CurrentQueryDescriptor.GetNode(alias);
            var item = new LookupFilter
            {
                LogicalOperator = SelectedLogicalOperator == 1 ? SearchLogicalOperators.OrLogical : SearchLogicalOperators.AndLogical,
                PropertyName = alias,
                Description = node.Description,
                Type = node.ActualFieldType,
                Value = Metadata.DefaultValue(node),
            };

            using (MessageContext())
            {
                WhereItems.Add(++_counter, item);
                Buildr.Create(_counter);
            }
        }

        public void RemoveAvailableFieldFromWhereItems(object obj)
        {
            if (obj == null) throw new ArgumentNullException("obj");

            var key = (int)((ICommandParameter)obj).CommandParameter;

            Buildr.Destroy(key);
            WhereItems.Remove(key);
        }

        public bool CanCancel()
        {
            return true;
        }

        /// <summary>
        /// Closes the form without export, so the lookup gets nothing back.
        /// </summary>
        public void Cancel()
        {
            CloseForm();
        }

        #endregion

        protected internal override void Initialize()
        {
            base.Initialize();

            // The root is reloaded from metadata by entity name, as in the earlier query builder.
            string entityName = CurrentQueryDescriptor.Root.EntityName;
            var root = FrameworkServices.MetadataInspector.GetRoot(entityName);
            CurrentQueryDescriptor.Root = root;

            _treeData = new DataTreeView(new List<ITreeViewContent> { new NodeContent(root, true) });

            // The properties already in the descriptor's select list are preselected, in its order.
            _selectList.Clear();
            foreach (QueryDescriptorSelectElement element in CurrentQueryDescriptor.SelectList)
            {
                if (element.Node == null || Find(element.Node.Alias) != null) continue;
                _selectList.Add(new SelectItem(element.Node.Alias, !element.Hidden));
            }
            _selectListData = CreateSelectListData();
        }

        internal void AddInitialWhereItems()
        {
            var items = CurrentQueryDescriptor.ClauseRoot.Select(c =>
                        {
                            var left = c.LeftNode;
                            if (c.ClauseType != QueryDescriptorElementTypes.Where)
                            {
                                throw new ArgumentOutOfRangeException(string.Format("ClauseType not supported: {0}", c.ClauseType));
                            }
                            var right = (QueryDescriptorWhereElementValue)c.RigthElement;
                            return new LookupFilter
                            {
                                PropertyName = left.Alias,
                                Description = left.Description,
                                Comparer = QueryDescriptorHelper.ConvertComparer(c.CompareOperator),
                                Type = left.ActualFieldType,
                                Value = right.Value,
                            };
                        });

            using (MessageContext())
            {
                foreach (LookupFilter item in items)
                {
                    WhereItems.Add(++_counter, item);
                    Buildr.Create(_counter);
                }
            }
        }

        public override bool CanExport()
        {
            // Export needs at least one column. Filters are optional.
            return _selectList.Count > 0;
        }

        protected internal override string TakeDataForCallerProgram()
        {
            QueryDescriptorSelectList select = CurrentQueryDescriptor.SelectList;
            select.Clear();
            foreach (SelectItem item in _selectList)
            {
                QueryDescriptorNode node = CurrentQueryDescriptor.GetNode(item.Alias);
                var element = select.Add(node);
                element.Hidden = !item.Visible;
            }

            QueryDescriptorClauseGroup clause = CurrentQueryDescriptor.ClauseRoot;
            clause.Children.Clear();

            var group = new SearchGroup();
            foreach (LookupFilter item in WhereItems.Values)
            {
                group.AddSearch(new SearchElement
                {
                    Operator = item.LogicalOperator,
                    PropertyName = item.PropertyName,
                    Comparer = item.Comparer,
                    Value = item.Value
                });
            }
            QueryDescriptorHelper.AddFilters(clause, group, FilterType.Delegated);

            CurrentQueryDescriptor.Id = Guid.NewGuid();
            var namedQuery = new NamedQueryDescriptorItemDescriptor
            {
                Id = CurrentQueryDescriptor.Id,
                Xml = CurrentQueryDescriptor.ToString(),
                QueryName = LookupInfo.LookupName
            };
            LightDescriptorProvider.Instance.PublishNamedQuery(namedQuery, string.Format("Custom query per la lookup '{0}'", namedQuery.QueryName));
            if (Logger.IsInfoEnabled())
            {
                Logger.Info("Query '{0}' saved and registered as lookupName '{1}'", namedQuery.Id, namedQuery.QueryName);
            }

            return QueryBuilderExport;
        }

        #region Helpers

        private static string AliasOf(IRow row, string aliasField)
        {
            return row == null ? null : Convert.ToString(row.GetValueByField(aliasField));
        }

        private SelectItem Find(string alias)
        {
            return string.IsNullOrEmpty(alias) ? null : _selectList.FirstOrDefault(s => s.Alias == alias);
        }

        private int IndexOfFocused()
        {
            var item = Find(AliasOf(SelectListRow, SelectAliasCol));
            return item == null ? -1 : _selectList.IndexOf(item);
        }

        private void AddToSelectList(string alias)
        {
            // A property already selected is not added twice.
            if (string.IsNullOrEmpty(alias) || Find(alias) != null) return;

            using (MessageContext())
            {
                _selectList.Add(new SelectItem(alias, true));
                RefreshSelectList();
            }
        }

        private void Move(int index, int offset)
        {
            using (MessageContext())
            {
                var item = _selectList[index];
                _selectList.RemoveAt(index);
                _selectList.Insert(index + offset, item);
                RefreshSelectList();
            }
        }

        private void RefreshSelectList()
        {
            _selectListData = CreateSelectListData();
            NotifyPropertyChanged("SelectListData");
        }

        private IData CreateSelectListData()
        {
            var rows = _selectList.Select(s => (IDictionary)new Dictionary<string, object>
            {
                { SelectCol, s.Visible ? 1 : 0 },
                { SelectAliasCol, s.Alias },
                { SelectRemoveCol, "0" }
            }).ToList();
            return new DataGeneric(rows);
        }

        /// <summary>
        /// One row per DB-mapped property of the node's entity; the alias travels in a hidden
        /// column.
        /// </summary>
        private static IData CreatePropertyData(QueryDescriptorNode node)
        {
            // A node reached through the tree may not have its properties read yet.
            if (!node.Childs.Any())
            {
                FrameworkServices.MetadataInspector.PopulateChilds(node);
            }

            var rows = new List<IDictionary>();
            foreach (var property in node.EntityDescriptor.Properties.Where(p => p.IsDBMapped))
            {
                QueryDescriptorNode child = node.Childs.Find(property.PropertyName);
                if (child == null)
                {
                    throw new ArgumentOutOfRangeException("node", string.Format("item.Childs.Find('{0}') null", property.PropertyName));
                }
                rows.Add(new Dictionary<string, object>
                {
                    { EntityNameCol, node.EntityName },
                    { PropertyNameCol, child.PropertyName },
                    { PropertyDescriptionCol, child.Description },
                    { PropertyAddCol, "0" },
                    { PropertyAliasCol, child.Alias }
                });
            }
            return new DataGeneric(rows);
        }

        #endregion

        /// <summary>
        /// A selected property: its alias and whether the result shows it.
        /// </summary>
        private sealed class SelectItem
        {
            public SelectItem(string alias, bool visible)
            {
                Alias = alias;
                Visible = visible;
            }

            public string Alias { get; private set; }

            public bool Visible { get; set; }
        }

        /// <summary>
        /// A tree row: an entity node of the query and, below it, the entities its relations lead
        /// to. The children are read from metadata when the row is first expanded.
        /// </summary>
        private sealed class NodeContent : ITreeViewContent
        {
            private readonly bool _isRoot;
            private IList<ITreeViewContent> _children;

            public NodeContent(QueryDescriptorNode node, bool isRoot)
            {
                if (node == null) throw new ArgumentNullException("node");

                Node = node;
                _isRoot = isRoot;
            }

            public QueryDescriptorNode Node { get; private set; }

            public IList<ITreeViewContent> Children
            {
                get
                {
                    if (_children == null)
                    {
                        _children = new List<ITreeViewContent>();

                        if (!Node.Childs.Any())
                        {
                            FrameworkServices.MetadataInspector.PopulateChilds(Node);
                        }

                        var descriptor = Node.EntityDescriptor;
                        foreach (IRelationDescriptor relation in descriptor.InternalRelations.Concat(descriptor.ExternalRelations))
                        {
                            // A free relation has no navigation node to follow.
                            if (relation.IsFree()) continue;

                            QueryDescriptorNode child = Node.Childs.Find(relation.PrincipalNavigationPropertyName);
                            if (child != null && child.Type == QueryDescriptorNodeType.Entity)
                            {
                                _children.Add(new NodeContent(child, false));
                            }
                        }
                    }

                    return _children;
                }
            }

            public bool IsGrouping()
            {
                return Children.Any();
            }

            /// <summary>
            /// The root shows its entity name; a relation shows "property-entity", as the earlier
            /// query builder's relation list did.
            /// </summary>
            public object GetPropertyValue(string propertyName)
            {
                return _isRoot ? Node.EntityName : string.Format("{0}-{1}", Node.PropertyName, Node.EntityName);
            }

            public void SetPropertyValue(string propertyName, object value)
            {
            }
        }
    }
}
