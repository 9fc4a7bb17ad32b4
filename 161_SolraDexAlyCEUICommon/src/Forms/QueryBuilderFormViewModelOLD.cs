/*
 * Backs a query builder lookup form. It walks the query descriptor's entity tree from metadata to
 * list the relations a user can pick, then lists the DB-mapped fields of the chosen relation so
 * they can be moved into a select list or added as where filters. Initialize must run first: it
 * loads the root, fills the relation list and picks the first relation, which in turn fills the
 * field list. On export the descriptor's select list and where clause are rebuilt from this state,
 * given a new Id and published as a named query.
 */
namespace SolraDex.AlyCE.UI.Common.Forms
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Diagnostics.CodeAnalysis;
    using System.Linq;

    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Query.Helpers;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Contracts;
    using SolraDex.AlyCE.UI.Common.Components.Controls;
    using SolraDex.AlyCE.UI.Common.Extensibility;
    using SolraDex.Alyce.Shared.Contracts.DTOClasses;

    using QueryBuilderInfo = SolraDex.AlyCE.UI.Common.Models.QueryBuilderInfoDTO;
    using LookupFilter = SolraDex.AlyCE.UI.Common.Models.LookupFilter;
    using RangeValuesList = SolraDex.AlyCE.UI.Common.Models.RangeValuesList;


    using RangeValueItem = SolraDex.AlyCE.Protocol.RangeValueItem;
    using SearchComparer = SolraDex.AlyCE.Common.SearchComparer;


    using SolraDex.AlyCE.UI.Common.Extensions;
    using SolraDex.AlyCE.UI.Common.Helpers;
    using SolraDex.AlyCE.UI.Common.ViewModels;

    using SolraDex.AlyCE.UI.Common.Services;
    using SolraDex.AlyCE.UI.Shared;


    /// <summary>
    /// Holds four kinds of list state: relations, the fields of the current relation, the selected
    /// columns (all and visible), and the where filters keyed by a counter.
    /// </summary>
    [ExcludeFromCodeCoverage]
    internal class QueryBuilderFormViewModelOLD : BaseLookupFormViewModel
    {
        private readonly IUIService _uiService;
        /// <summary>
        /// One entry per entity node reached by BuildAvailableRelations; Code and Value hold the
        /// node alias.
        /// </summary>
        private readonly RangeValuesList _availableRelations;
        /// <summary>
        /// Refilled by BuildAvailableFields each time AvailableRelation changes to a non-null
        /// value.
        /// </summary>
        private readonly RangeValuesList _availableFields;
        private RangeValueItem _availableRelation;
        private RangeValueItem _availableField;

        /// <summary>
        /// Every select column; a column shown to the user is also in _visibleSelectedItems, and
        /// one missing from it is exported as hidden.
        /// </summary>
        private readonly RangeValuesList _selectedItems;
        private readonly RangeValuesList _visibleSelectedItems;
        private RangeValueItem _selectedItem;

        /// <summary>
        /// Last key handed out for a where item; keys are pre-incremented, so the first filter gets
        /// key 1 and keys are not reused after removals.
        /// </summary>
        private int _counter;
        /// <summary>
        /// Each key here is also registered with the query builder service through Buildr.Create,
        /// so the two must be added and removed together.
        /// </summary>
        private readonly ObservableDictionary<int, LookupFilter> _whereItems;

        /// <summary>
        /// Filled once in the constructor and never changed afterwards.
        /// </summary>
        private readonly RangeValuesList _comparersList;

        /// <summary>
        /// Casts the UI service on every access, so any query builder call throws
        /// InvalidCastException if the service passed to the constructor does not implement
        /// IQueryBuilderService.
        /// </summary>
        private IQueryBuilderService Buildr
        {
            get { return (IQueryBuilderService) _uiService; }
        }

        public QueryBuilderFormViewModelOLD(IUIService uiService, QueryBuilderInfo lookupInfo)
            : base(uiService, lookupInfo)
        {
            _uiService = uiService;
            _availableRelations = new RangeValuesList();
            _availableFields = new RangeValuesList();

            _selectedItems = new RangeValuesList();
            _visibleSelectedItems = new RangeValuesList();

            _whereItems = new ObservableDictionary<int, LookupFilter>();

            _comparersList = new RangeValuesList();
            // Each SearchComparer member becomes an item whose Value is its numeric code as a
            // string and whose Description is its name; a member with value 2 gives Value "2".
            foreach (int item in Enum.GetValues(typeof(SearchComparer)))
            {
                string code = Convert.ToString(item);
                RangeValueItem value = new RangeValueItem {Value = code, Description = Enum.GetName(typeof (SearchComparer), item)};
                _comparersList.Add(value);
            }
        }

        public RangeValuesList AvailableRelations
        {
            get { return _availableRelations; }
        }

        public RangeValuesList AvailableFields
        {
            get { return _availableFields; }
        }

        public RangeValueItem AvailableRelation
        {
            get { return _availableRelation; }

            set
            {
                // Re-assigning the same relation returns early, so the field list is not rebuilt
                // and no change is raised.
                if (Equals(_availableRelation, value)) return;

                _availableRelation = value;
                using (MessageContext())
                {
                    NotifyPropertyChanged("AvailableRelation", false);
                    // Rebuilds the field list for the new relation; a null relation leaves the
                    // previous fields in place.
                    BuildAvailableFields(_availableRelation);
                }
            }
        }

        public RangeValueItem AvailableField
        {
            get { return _availableField; }

            set
            {
                if (Equals(_availableField, value)) return;

                _availableField = value;
                using (MessageContext())
                {
                    NotifyPropertyChanged("AvailableField", false);
                }
            }
        }

        public RangeValuesList SelectedItems
        {
            get { return _selectedItems; }
        }

        public RangeValuesList VisibleSelectedItems
        {
            get { return _visibleSelectedItems; }
        }

        public RangeValueItem SelectedItem
        {
            get { return _selectedItem; }

            set
            {
                if (Equals(_selectedItem, value)) return;

                _selectedItem = value;
                using (MessageContext())
                {
                    NotifyPropertyChanged("SelectedItem", false);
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

        /// <summary>
        /// Copies every field of the current relation into the select list; fields already there
        /// are skipped by InternalAddToSelectedItems.
        /// </summary>
        public void AddAllAvailableFieldsToSelectedItems()
        {
            using (MessageContext())
            {
                foreach (RangeValueItem item in AvailableFields)
                {
                    InternalAddToSelectedItems(item);
                }
            }
        }

        /// <summary>
        /// Removes the current relation's fields from both select lists, leaving columns from other
        /// relations untouched.
        /// </summary>
        public void RemoveAllAvailableFieldsFromSelectedItems()
        {
            using (MessageContext())
            {
                foreach (RangeValueItem item in AvailableFields)
                {
                    if (SelectedItems.Contains(item))
                    {
                        // The visible list is cleared first so it never holds an item that is no
                        // longer in SelectedItems.
                        if (VisibleSelectedItems.Contains(item))
                        {
                            VisibleSelectedItems.Remove(item);
                        }
                        SelectedItems.Remove(item);
                    }
                }
            }
        }

        public bool CanAddAvailableFieldToSelectedItems()
        {
            var item = AvailableField;

            return item != null && !SelectedItems.Contains(item);
        }

        public void AddAvailableFieldToSelectedItems()
        {
            if (!CanAddAvailableFieldToSelectedItems()) return;

            using (MessageContext())
            {
                var item = AvailableField;
                InternalAddToSelectedItems(item);
                // Selects the just-added field, which enables the remove command for it right
                // away.
                SelectedItem = item;
            }
        }

        private void InternalAddToSelectedItems(RangeValueItem item)
        {
            // Throws ArgumentNullException for a null item.
            if (item == null) throw new ArgumentNullException("item");

            // Adds a copy rather than the source item, using the code as the display text instead
            // of the field description.
            var newItem = new RangeValueItem
            {
                Code = item.Code,
                Value = item.Value,
                Description = item.Code
            };

            // Duplicates are ignored, and a newly added column is always visible.
            if (SelectedItems.Contains(newItem)) return;
            SelectedItems.Add(newItem);
            if (!VisibleSelectedItems.Contains(newItem))
            {
                VisibleSelectedItems.Add(newItem);
            }
        }

        public bool CanRemoveAvailableFieldFromSelectedItems()
        {
            var item = SelectedItem;

            // Requires a current selection that is still in the select list.
            return item != null && SelectedItems.Contains(item);
        }

        public void RemoveAvailableFieldFromSelectedItems()
        {
            if (!CanRemoveAvailableFieldFromSelectedItems()) return;

            using (MessageContext())
            {
                var item = SelectedItem;

                if (VisibleSelectedItems.Contains(item))
                {
                    VisibleSelectedItems.Remove(item);
                }
                SelectedItems.Remove(item);
                // Clears the selection after removal so the remove command is disabled until a new
                // column is picked.
                SelectedItem = null;
            }
        }

        public bool CanAddAvailableFieldToWhereItems()
        {
            return AvailableField != null;
        }

        public void AddAvailableFieldToWhereItemsAnd()
        {
            AddAvailableFieldToWhereItems(SearchLogicalOperators.AndLogical);
        }

        public void AddAvailableFieldToWhereItemsOr()
        {
            AddAvailableFieldToWhereItems(SearchLogicalOperators.OrLogical);
        }

        private void AddAvailableFieldToWhereItems(SearchLogicalOperators logicalOperator)
        {
            if (!CanAddAvailableFieldToWhereItems()) return;

            using (MessageContext())
            {
                // Looks up the descriptor node by the field alias to take its description, actual
                // type and metadata default value for the new filter.
                QueryDescriptorNode node = CurrentQueryDescriptor.GetNode(AvailableField.Value);
                var item = new LookupFilter
                {
                    LogicalOperator = logicalOperator,
                    PropertyName = AvailableField.Value,
                    Description = node.Description,
                    Type = node.ActualFieldType,
                    Value = Metadata.DefaultValue(node),
                };

                using (MessageContext())
                {
                    // Pre-increments the counter so the dictionary key and the key passed to
                    // Create are the same value.
                    WhereItems.Add(++_counter, item);
                    Buildr.Create(_counter);
                }
            }
        }

        public void RemoveAvailableFieldFromWhereItems(object obj)
        {
            if (obj == null) throw new ArgumentNullException("obj");

            // Expects a command parameter object whose CommandParameter boxes the int key of a
            // where item; any other type fails the cast.
            var key = (int) ((ICommandParameter) obj).CommandParameter;

            // The service registration is destroyed before the dictionary entry is removed, the
            // reverse of the add order.
            Buildr.Destroy(key);
            WhereItems.Remove(key);
        }

        protected internal override void Initialize()
        {
            base.Initialize();

            // Replaces the descriptor's root with the metadata root for the same entity name, so
            // the tree walk below works on metadata nodes.
            string entityName = CurrentQueryDescriptor.Root.EntityName;
            var root = FrameworkServices.MetadataInspector.GetRoot(entityName);
            CurrentQueryDescriptor.Root = root;

            BuildAvailableRelations(root);
            // Picking the first relation runs the setter and so fills AvailableFields; with no
            // relations the selection stays null and no fields are listed.
            AvailableRelation = AvailableRelations.FirstOrDefault();
        }

        internal void AddInitialWhereItems()
        {
            // The projection is lazy, so the clause-type check runs inside the loop below; filters
            // before an unsupported clause are already added when the exception is thrown.
            var items = CurrentQueryDescriptor.ClauseRoot.Select(c =>
                        {
                            var left = c.LeftNode;
                            if (c.ClauseType != QueryDescriptorElementTypes.Where)
                            {
                                throw new ArgumentOutOfRangeException(string.Format("ClauseType not supported: {0}", c.ClauseType));
                            }
                            var right = (QueryDescriptorWhereElementValue) c.RigthElement;
                            // LogicalOperator is not set here, so these filters keep that
                            // property's default.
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

        /// <summary>
        /// Recursively adds each entity node and its related entity nodes to the relation list, and
        /// seeds the select lists from columns already in the descriptor's select list.
        /// </summary>
        private void BuildAvailableRelations([NotNull] QueryDescriptorNode node)
        {
            if (node == null) throw new ArgumentNullException("node");


            // Child nodes are loaded from metadata only when the node has none yet, so a node
            // already expanded is not populated twice.
            if (!node.Childs.Any())
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("Populating childs for node '{0}'", node.FullName);
                }
                FrameworkServices.MetadataInspector.PopulateChilds(node);
            }


            // Non-entity nodes end the walk for this branch without adding a relation.
            bool isEntity = node.Type == QueryDescriptorNodeType.Entity;

            if (!isEntity)
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("NonEntity node '{0}' ignored", node.FullName);
                }
                return;
            }

            {
                const string X = "{0}-{1}";
                // The relation label is the property name and entity name joined by a dash, for
                // example "Orders-Order".
                string code = (string.Format(X, node.PropertyName, node.EntityName));
                string description = code;
                var newItem = new RangeValueItem
                {
                    Code = node.Alias,
                    Value = node.Alias,
                    Description = description,
                };
                _availableRelations.Add(newItem);
            }

            var descriptor = node.EntityDescriptor;

            #region Simple Properties
            // Every DB-mapped property must already exist as a child node; a missing one throws
            // ArgumentOutOfRangeException.
            foreach (IPropertyDescriptor item in descriptor.Properties.Where(p => p.IsDBMapped))
            {
                var propertyName = item.PropertyName;
                QueryDescriptorNode child = node.Childs.Find(propertyName);
                if (child == null)
                {
                    var description = string.Format("item.Childs.Find('{0}') null", propertyName);
                    throw new ArgumentOutOfRangeException("node", description);
                }

                TryAddToSelectedItems(child);
            }
            #endregion

            #region Related Property's List
            IEnumerable<IRelationDescriptor> relations = descriptor.InternalRelations;
            // Always true here, since non-entity nodes returned above, so external relations are
            // always included.
            if (isEntity)
            {
                relations = relations.Concat(descriptor.ExternalRelations);
            }
            foreach (IRelationDescriptor relation in relations)
            {
                if (node.IsExtension)
                {
                    throw new ArgumentOutOfRangeException("node", "node.IsExtension");
                }
                // A free relation leaves the whole method, so no relation after it in this
                // sequence is visited.
                if (relation.IsFree())
                {
                    // non pu esserci
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("FreeRelation node '{0}' ignored", relation.RelationName);
                    }
                    return;
                }
                string foreignPropertyName = relation.PrincipalNavigationPropertyName;
                // Recurses into the child reached through the principal navigation property.
                QueryDescriptorNode child = node.Childs.Find(foreignPropertyName);
                BuildAvailableRelations(child);
            }
            #endregion
        }

        private void TryAddToSelectedItems([NotNull] QueryDescriptorNode node)
        {
            // SingleOrDefault throws if the select list holds more than one element for the same
            // node; no element means the field is not pre-selected.
            QueryDescriptorSelectElement element = CurrentQueryDescriptor.SelectList.SingleOrDefault(s => s.Node == node);
            if (element == null) return;

            var alias = node.Alias;
            var description = alias;

            var item = new RangeValueItem
            {
                Code = alias,
                Value = alias,
                Description = description
            };
            // Adds without a duplicate check, relying on each node being met once during the walk.
            _selectedItems.Add(item);
            if (!element.Hidden)
            {
                _visibleSelectedItems.Add(item);
            }
        }

        private void BuildAvailableFields(RangeValueItem item)
        {
            if (item == null)
            {
                // lo sbianco visto che la comboBox resetta il valore
                return;
            }

            // Uses the relation field rather than the parameter; the setter assigns it before
            // calling here, so both are the same.
            string alias = _availableRelation.Value;
            QueryDescriptorNode node = CurrentQueryDescriptor.GetNode(alias);
            if (node == null)
            {
                var description = string.Format("node not found form alias '{0}'", alias);
                throw new ArgumentOutOfRangeException("item", description);
            }

            // Cleared only after the node lookup succeeds, so a failed lookup keeps the previous
            // field list.
            _availableFields.Clear();
            foreach (var propertyItem in node.EntityDescriptor.Properties.Where(p => p.IsDBMapped))
            {
                var propertyName = propertyItem.PropertyName;
                QueryDescriptorNode converter = node.Childs.Find(propertyName);
                if (converter == null)
                {
                    var description = string.Format("item.Childs.Find('{0}') null", propertyName);
                    throw new ArgumentOutOfRangeException("item", description);
                }
                var newItem = new RangeValueItem
                {
                    Code = converter.Alias,
                    Value = converter.Alias,
                    Description = converter.Description,
                };
                _availableFields.Add(newItem);
            }
        }
        public override bool CanExport()
        {
            // Export needs at least one select column; where filters are optional.
            return (SelectedItems.Count > 0);
        }

        protected internal override string TakeDataForCallerProgram()
        {
            QueryDescriptorSelectList select = CurrentQueryDescriptor.SelectList;
            // The select list is rebuilt from scratch, keeping the order of SelectedItems.
            select.Clear();
            foreach (RangeValueItem item in SelectedItems)
            {
                QueryDescriptorNode node = CurrentQueryDescriptor.GetNode(item.Value);
                var element = select.Add(node);
                // The variable holds visibility, so it is inverted for Hidden: a column missing
                // from the visible list is exported hidden.
                var hidden = VisibleSelectedItems.Contains(item);
                element.Hidden = !hidden;
            }

            QueryDescriptorClauseGroup clause = CurrentQueryDescriptor.ClauseRoot;
            // Existing clauses are replaced, so filters removed in the form do not survive the
            // export.
            clause.Children.Clear();

            var group = new SearchGroup();
            // Filters are grouped in dictionary enumeration order, each carrying its own And or Or
            // operator.
            foreach (LookupFilter item in WhereItems.Values)
            {
                var element = new SearchElement
                {
                    Operator = item.LogicalOperator,
                    PropertyName = item.PropertyName,
                    Comparer = item.Comparer,
                    Value = item.Value
                };
                group.AddSearch(element);
            }
            QueryDescriptorHelper.AddFilters(clause, group, FilterType.Delegated);

            // A new Id is generated on every export, so each export publishes a separate named
            // query.
            CurrentQueryDescriptor.Id = Guid.NewGuid();
            var item3 = new NamedQueryDescriptorItemDescriptor
            {
                Id = CurrentQueryDescriptor.Id,
                Xml = CurrentQueryDescriptor.ToString(),
                QueryName = LookupInfo.LookupName
            };
            LightDescriptorProvider.Instance.PublishNamedQuery(item3, string.Format("Custom query per la lookup '{0}'", item3.QueryName));
            if (Logger.IsInfoEnabled())
            {
                Logger.Info("Query '{0}' saved and registered as lookupName '{1}'", item3.Id, item3.QueryName);
            }

            // Returns a fixed marker rather than query data; the query itself reaches the caller
            // through the published named query.
            return "___QUERY_BUILDER_EXPORT___";
        }
    }
}
