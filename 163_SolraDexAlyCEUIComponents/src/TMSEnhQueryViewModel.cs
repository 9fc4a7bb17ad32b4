/*
 * Drives a query editor: it turns the nodes of a query provider into observable item and filter
 * dictionaries, and rebuilds the combined search filter and sort orders whenever a filter changes.
 * Initialize picks between the provider it is given and a stored layout, then InternalInit fills
 * the dictionaries and subscribes to their changes. ResetAll undoes that work and disposes the
 * provider, so each re-initialisation pairs one ResetAll with one InternalInit. Named layouts and
 * the name of the last selected one are read and written through LightDescriptorProvider. Toolbar,
 * sort and "values in" commands take an alias from the selected item or from an ICommandParameter
 * and forward UI actions to the service.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Extensibility;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Components
{
	internal class TMSEnhQueryViewModel : BaseComplexControlViewModel
	{
		#region Properties

		/// <summary>
		/// Suffix for the settings context that remembers which layout was last selected, and the
		/// item name under which that choice is stored.
		/// </summary>
		internal const string SelectedLayoutItemName = "_SelectedLayout";
		private readonly IEnhQueryService _service;
		/// <summary>
		/// Finds the saved layouts: component name plus the service's context name. Set in
		/// Initialize, so the layout methods need Initialize to have run first.
		/// </summary>
		private IComponentSettingsSearchDescriptor _componentSettingsSearch;
		/// <summary>
		/// Same component as the layouts search, but the context carries the suffix, so a context
		/// "Orders" becomes "Orders_SelectedLayout".
		/// </summary>
		private IComponentSettingsSearchDescriptor _selectedLayoutSearch;
		/// <summary>
		/// Unmodified copy of the provider passed to Initialize. TryLoadSelectedLayout falls back
		/// to it when no stored layout matches.
		/// </summary>
		private IEnhQueryProvider _defaultQueryProvider;

		public ObservableDictionary<string, EnhQueryItem> ItemsDict { get; private set; }
		public ObservableDictionary<string, EnhQueryFilter> FiltersDict { get; private set; }

		#endregion Properties

		#region Constructors

		internal TMSEnhQueryViewModel(IEnhQueryService service)
			: base(service)
		{
			// Checked before anything else because the base call and the Build*List methods read
			// the service.
			if (service == null) { throw new ArgumentNullException("service"); }
			_service = service;
			// Must follow the _service assignment, since both list builders ask the service for
			// their symbols.
			BuildComparersList();
			BuildNullHandlingList();
			ItemsDict = new ObservableDictionary<string, EnhQueryItem>();
			FiltersDict = new ObservableDictionary<string, EnhQueryFilter>();
			ValuesInItems = new RangeValuesList();
			ValuesInCheckedItems = new RangeValuesList();
		}

		#endregion Constructors

		#region Comparers

		public RangeValuesList ComparersList { get; private set; }

		/// <summary>
		/// Adds one entry per EnhQueryComparer member. The value is the member's integer as an
		/// invariant string, so a member equal to 3 gives "3". The description is the service's
		/// symbol for that member.
		/// </summary>
		private void BuildComparersList()
		{
			ComparersList = new RangeValuesList();
			var symbols = _service.GetComparerSymbols();
			foreach (EnhQueryComparer v in Enum.GetValues(typeof(EnhQueryComparer)))
			{
				var rangeValueItem = new RangeValueItem
				{
					Value = Convert.ToString((int)v, System.Globalization.CultureInfo.InvariantCulture),
					Description = symbols[v]
				};
				ComparersList.Add(rangeValueItem);
			}
		}

		#endregion Comparers

		#region NullHandling

		public RangeValuesList NullHandlingList { get; private set; }

		/// <summary>
		/// Built the same way as the comparers list, but from EnhQueryNullHandling members and the
		/// service's null-handling symbols.
		/// </summary>
		private void BuildNullHandlingList()
		{
			NullHandlingList = new RangeValuesList();
			var symbols = _service.GetNullHandlingSymbols();
			foreach (EnhQueryNullHandling v in Enum.GetValues(typeof(EnhQueryNullHandling)))
			{
				var rangeValueItem = new RangeValueItem
				{
					Value = Convert.ToString((int)v, System.Globalization.CultureInfo.InvariantCulture),
					Description = symbols[v]
				};
				NullHandlingList.Add(rangeValueItem);
			}
		}

		#endregion NullHandling

		#region QueryProvider

		private IEnhQueryProvider _queryProvider;

		internal IEnhQueryProvider QueryProvider
		{
			get { return _queryProvider; }
			private set
			{
				// Skips the change notification when the same provider is assigned again.
				if (Equals(_queryProvider, value)) { return; }
				_queryProvider = value;
				NotifyPropertyChanged("QueryProvider");
			}
		}

		/// <summary>
		/// Two lookups: the record under the selected-layout context holds a layout name in
		/// SerializedData, and that name is matched against the ItemName of the saved layouts. The
		/// matching layout is deserialized. Null is returned if no layouts exist, no name was
		/// stored or the name matches none of them.
		/// </summary>
		private IEnhQueryProvider TryRetrieveCustomProviderFromDb()
		{
			var descriptorsProvider = LightDescriptorProvider.Instance;
			var availableDescriptors = descriptorsProvider.GetAllComponentSettings(_componentSettingsSearch);
			if (!availableDescriptors.Any()) { return null; }
			var componentSettingsItemDescriptor = descriptorsProvider.GetComponentSettings(_selectedLayoutSearch, SelectedLayoutItemName);

			if (componentSettingsItemDescriptor == null) { return null; }
			IComponentSettingsItemDescriptor lastDescriptor = availableDescriptors.FirstOrDefault(i => string.Equals(i.ItemName, componentSettingsItemDescriptor.SerializedData));
			if (lastDescriptor == null) { return null; }
			return Utils.FromJSON<EnhQueryProvider>(lastDescriptor.SerializedData);
		}

		internal void Initialize(IEnhQueryProvider queryProvider, bool forceOriginalQueryProvider = false)
		{
			if (queryProvider == null) { throw new ArgumentNullException("queryProvider"); }
			// A provider already in use means this is a re-initialisation: ResetAll(true) clears
			// the dictionaries, disposes the old provider and clears SearchFilter and SortOrders
			// before the new provider is chosen.
			if (QueryProvider != null)
			{
				ResetAll(true);
			}

			_componentSettingsSearch = new ComponentSettingsSearchDescriptor
			{
				ComponentName = (typeof(TMSEnhQuery)).Name,
				ContextName = _service.GetContextName(),
			};

			_selectedLayoutSearch = new ComponentSettingsSearchDescriptor
			{
				ComponentName = (typeof(TMSEnhQuery)).Name,
				ContextName = _service.GetContextName() + SelectedLayoutItemName,
			};

			using (MessageContext())
			{
				// The clone is kept as the pristine default, because the active provider has nodes
				// toggled Hidden and is disposed by ResetAll. When TryLoadSelectedLayout calls
				// back with the old default, the old object becomes active and a fresh clone
				// becomes the default.
				_defaultQueryProvider = (IEnhQueryProvider) queryProvider.Clone();

				var provider = TryRetrieveCustomProviderFromDb();

				// forceOriginalQueryProvider makes the passed provider win even when a stored
				// layout exists.
				if (!forceOriginalQueryProvider && provider != null)
				{
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("Using stored QueryProvider settings '{0}'", queryProvider.Identifier);
					}
					QueryProvider = provider;
				}
				else
				{
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("Using default QueryProvider '{0}'", queryProvider.Identifier);
					}
					QueryProvider = queryProvider;
				}
				InternalInit();
			}
			// The event is hooked on the active QueryProvider. When a stored layout was chosen,
			// that is not the provider passed in.
			var gvreQp = QueryProvider as ICanHandleGetRuntimeValueRequest;
			if (gvreQp != null)
			{
				gvreQp.GetRuntimeValueRequest += OnGetRuntimeValueRequest;
			}
		}

		/// <summary>
		/// Answers the provider's runtime-value requests with the Value of the filter whose alias
		/// matches the request's Identifier. An unknown alias cancels the request and leaves Result
		/// unset.
		/// </summary>
		private void OnGetRuntimeValueRequest(object sender, GetRuntimeValueEventArgs args)
		{
			if (args == null) { throw new ArgumentNullException("args"); }
			var filterAlias = args.Identifier;
			if (!FiltersDict.ContainsKey(filterAlias))
			{
				args.Cancel = true;
				return;
			}
			EnhQueryFilter filter = FiltersDict[filterAlias];
			args.Result = filter.Value;
		}

		#endregion QueryProvider

		#region Layout Management

		private RangeValuesList _availableLayouts;
		private string _selectedLayout;

		public RangeValuesList AvailableLayouts
		{
			get { return _availableLayouts; }
			set
			{
				if (Equals(_availableLayouts, value)) { return; }
				_availableLayouts = value;
				NotifyPropertyChanged("AvailableLayouts");
			}
		}

		/// <summary>
		/// The setter acts only on a real change, and then loads that layout and stores the choice.
		/// </summary>
		public string SelectedLayout
		{
			get { return _selectedLayout; }
			set
			{
				if (Equals(_selectedLayout, value)) { return; }
				InternalSetSelectedLayout(value, true);
			}
		}

		/// <summary>
		/// With loadLayout false, only the field and the notification change. InternalInit uses
		/// that form so that showing the current name does not reload it, since
		/// TryLoadSelectedLayout itself calls InternalInit. With true, the layout is loaded first,
		/// so the stored name is the name of the provider that actually loaded.
		/// </summary>
		internal void InternalSetSelectedLayout(string layoutName, bool loadLayout)
		{
			_selectedLayout = layoutName;
			NotifyPropertyChanged("SelectedLayout");
			if (!loadLayout) { return; }
			TryLoadSelectedLayout();
			StoreSelectedLayoutSettings();
		}

		/// <summary>
		/// Saves the active provider's name under the selected-layout context.
		/// TryRetrieveCustomProviderFromDb reads it back on the next Initialize.
		/// </summary>
		private void StoreSelectedLayoutSettings()
		{
			var descriptorsProvider = LightDescriptorProvider.Instance;
			var settings = new ComponentSettingsItemDescriptor
			{
				ComponentName = _selectedLayoutSearch.ComponentName,
				ContextName = _selectedLayoutSearch.ContextName,
				ItemName = SelectedLayoutItemName,
				SerializedData = QueryProvider.Name
			};
			descriptorsProvider.PublishComponentSettings(settings, false);
		}

		#endregion Layout Management

		#region AvailableItems and SelectedItem

		private RangeValuesList _availableItems;
		public RangeValuesList AvailableItems
		{
			get { return _availableItems; }
			set
			{
				if (Equals(_availableItems, value)) { return; }
				_availableItems = value;
				NotifyPropertyChanged("AvailableItems");
			}
		}

		private string _selectedItem;
		public string SelectedItem
		{
			get { return _selectedItem; }
			set
			{
				if (Equals(_selectedItem, value)) { return; }
				_selectedItem = value;
				NotifyPropertyChanged("SelectedItem");
			}
		}

		#endregion AvailableItems and SelectedItem

		#region Query elements life cycle

		/// <summary>
		/// Lists every node in AvailableItems, but only visible nodes get items and filters. The
		/// first hidden node becomes SelectedItem, so it is ready for Add. For nodes A visible, B
		/// hidden and C hidden, only A is added and SelectedItem is B.
		/// </summary>
		private void InternalInit()
		{
			using (MessageContext())
			{
				var availableItems = new RangeValuesList();
				string selected = null;
				foreach (EnhQueryNode node in QueryProvider.QueryNodes)
				{
					var rangeValueItem = new RangeValueItem
					{
						Value = node.Alias,
						Description = node.Description
					};

					availableItems.Add(rangeValueItem);

					if (node.Hidden)
					{
						if (string.IsNullOrEmpty(selected))
						{
							selected = node.Alias;
						}
					}
					else
					{
						InternalAdd(node);
					}
				}

				AvailableItems = availableItems;
				SelectedItem = selected;

				BuildAvailableLayoutsList();
				InternalSetSelectedLayout(QueryProvider.Name, false);
				_service.Render();
			}

			// NB non ha senso chiamare ComputeSearchFilter()/ComputeSortOrders() qui perchè non c'è ancora nessun elemento mappato
			ItemsDict.CollectionChanged += OnItemsDictCollectionChanged;
			FiltersDict.CollectionChanged += OnFiltersDictCollectionChanged;
		}

		/// <summary>
		/// The default provider's name always comes first, followed by each stored layout's item
		/// name in the order the provider returns them.
		/// </summary>
		private void BuildAvailableLayoutsList()
		{
			var layoutList = new RangeValuesList();
			var defaultLayoutItem = new RangeValueItem
			{
				Value = _defaultQueryProvider.Name,
				Description = _defaultQueryProvider.Name
			};

			layoutList.Add(defaultLayoutItem);

			var layouts = LightDescriptorProvider.Instance.GetAllComponentSettings(_componentSettingsSearch);

			foreach (var layout in layouts)
			{
				var layoutItem = new RangeValueItem
				{
					Value = layout.ItemName,
					Description = layout.ItemName
				};

				layoutList.Add(layoutItem);
			}
			AvailableLayouts = layoutList;
		}

		/// <summary>
		/// An alias already in ItemsDict keeps its item, but its filter is always rebuilt.
		/// </summary>
		private void InternalAdd(EnhQueryNode node)
		{
			if (node == null) { throw new ArgumentNullException("node"); }
			var item = new EnhQueryItem(node.Alias, node.Description);
			string alias = node.Alias;
			if (!ItemsDict.ContainsKey(alias))
			{
				ItemsDict.Add(alias, item);
			}
			InternalAddFilter(alias, item);
		}

		private void OnItemsDictCollectionChanged(object sender, NotifyCollectionChangedEventArgs args)
		{
			if (args == null) { throw new ArgumentNullException("args"); }
			NotifyPropertyChanged("State");
		}

		private void OnFiltersDictCollectionChanged(object sender, NotifyCollectionChangedEventArgs args)
		{
			if (args == null) { throw new ArgumentNullException("args"); }
			ComputeSortOrders();
			ComputeSearchFilter();
		}

		/// <summary>
		/// An existing filter for the alias is removed first, then rebuilt from the provider's
		/// single node with that alias; Single throws if there are none or several. The current
		/// SortOrders and SearchFilter are applied to the new filter, so after a layout switch done
		/// with ResetAll(false) the new filters get the previous sort and search state. Once
		/// InternalInit has attached its handler, adding the filter to FiltersDict recomputes both.
		/// </summary>
		private void InternalAddFilter(string alias, EnhQueryItem item)
		{
			if (string.IsNullOrEmpty(alias)) { throw new ArgumentNullException("alias"); }
			if (item == null) { throw new ArgumentNullException("item"); }

			if (FiltersDict.ContainsKey(alias))
			{
				RemoveFilter(alias);
			}

			var filter = new EnhQueryFilter(QueryProvider.QueryNodes.Single(n => string.Equals(alias, n.Alias)));
			EnhQueryFilterMapper.SetState(filter, SortOrders);
			EnhQueryFilterMapper.SetState(filter, SearchFilter);
			filter.PropertyChanged += OnFilterPropertyChanged;
			FiltersDict.Add(alias, filter);
		}

		/// <summary>
		/// Filters signal recomputation through property names that match the compute methods
		/// rather than through real property names.
		/// </summary>
		private void OnFilterPropertyChanged(object sender, PropertyChangedEventArgs args)
		{
			if (args == null) { throw new ArgumentNullException("args"); }
			if (string.Equals("ComputeSortOrders", args.PropertyName))
			{
				ComputeSortOrders();
			}
			if (string.Equals("ComputeSearchFilter", args.PropertyName))
			{
				ComputeSearchFilter();
			}
		}

		/// <summary>
		/// Unsubscribes before clearing, so Clear does not trigger recomputation or a State
		/// notification. It also detaches each filter's handler so disposed filters no longer reach
		/// this object. With invalidateDependencyProperties false, SearchFilter and SortOrders
		/// survive for the next InternalInit.
		/// </summary>
		private void ResetAll(bool invalidateDependencyProperties)
		{
			using (MessageContext())
			{
				_service.Reset();
				SelectedItem = null;
				ItemsDict.CollectionChanged -= OnItemsDictCollectionChanged;
				ItemsDict.Clear();
				FiltersDict.CollectionChanged -= OnFiltersDictCollectionChanged;
				foreach (var pair in FiltersDict)
				{
					EnhQueryFilter item = pair.Value;
					if (item != null)
					{
						item.PropertyChanged -= OnFilterPropertyChanged;
					}
				}
				FiltersDict.Clear();

				// NB: QueryProvider will be disposed here to dispose and detach all query elements instance.
				if (QueryProvider != null)
				{
					QueryProvider.Dispose();
				}
				if (!invalidateDependencyProperties) { return; }
				SearchFilter = null;
				SortOrders = null;
			}
		}

		#endregion Query elements life cycle

		# region Filter

		/// <summary>
		/// Command parameters must implement ICommandParameter and carry a string alias; any other
		/// object fails the cast.
		/// </summary>
		private static string TakeAliasFromCommandParameter(object obj)
		{
			if (obj == null) { throw new ArgumentNullException("obj"); }
			return (string) ((ICommandParameter) obj).CommandParameter;
		}

		public void ClearFilter(object obj)
		{
			var alias = TakeAliasFromCommandParameter(obj);
			using (MessageContext())
			{
				FiltersDict[alias].Clear();
			}
		}

		/// <summary>
		/// Clearing is offered only when the alias has a filter that differs from its initial state
		/// in value or order.
		/// </summary>
		public bool CanClearFilter(object obj)
		{
			var alias = TakeAliasFromCommandParameter(obj);
			if (!FiltersDict.ContainsKey(alias)) { return false; }
			var curItem = FiltersDict[alias];
			return curItem.IsFilterModified || curItem.IsOrderModified;
		}

		#endregion Filter

		#region Sorting

		public bool CanSetOrder(object obj)
		{
			var alias = TakeAliasFromCommandParameter(obj);
			return ItemsDict.ContainsKey(alias) && FiltersDict.ContainsKey(alias);
		}

		/// <summary>
		/// Each call moves one step through the cycle Asc, Desc, NoOrder, then back to Asc. Setting
		/// Order on the filter is expected to raise its ComputeSortOrders notification.
		/// </summary>
		public void SetOrder(object obj)
		{
			if (!CanSetOrder(obj)) { return; }
			var alias = TakeAliasFromCommandParameter(obj);
			var curOrder = FiltersDict[alias].Order;
			OrderTypes nextOrder;
			switch (curOrder)
			{
				case OrderTypes.Asc:
					nextOrder = OrderTypes.Desc;
					break;
				case OrderTypes.Desc:
					nextOrder = OrderTypes.NoOrder;
					break;
				case OrderTypes.NoOrder:
					nextOrder = OrderTypes.Asc;
					break;
				default:
					string msg = string.Format("unhandled order {0}", curOrder);
					throw new ArgumentOutOfRangeException("obj", curOrder, msg);
			}
			FiltersDict[alias].Order = nextOrder;
		}

		#endregion

		#region ToolBar

		private void RemoveFilter(string alias)
		{
			if (string.IsNullOrEmpty(alias)) { throw new ArgumentNullException("alias"); }
			if (Logger.IsDebugEnabled()) { Logger.Debug("Removing item element => alias='{0}'", alias); }
			if (FiltersDict.ContainsKey(alias))
			{
				FiltersDict.Remove(alias);
			}
		}

		/// <summary>
		/// Requires a selected alias that is currently shown, and leaves the final decision to the
		/// service.
		/// </summary>
		public bool CanMoveToTop()
		{
			var alias = SelectedItem;
			if (string.IsNullOrEmpty(alias)) { return false; }
			if (!ItemsDict.ContainsKey(alias)) { return false; }
			return _service.CanMoveToTop(alias);
		}

		public void MoveToTop()
		{
			if (!CanMoveToTop()) { return; }
			var alias = SelectedItem;
			using (MessageContext())
			{
				_service.MoveToTop(alias);
			}
		}

		public bool CanAdd()
		{
			var alias = SelectedItem;
			if (string.IsNullOrEmpty(alias)) { return false; }
			return !ItemsDict.ContainsKey(alias);
		}

		/// <summary>
		/// Shows the selected hidden node: it creates the item and filter, marks the node visible
		/// so the state holds in the saved provider, and asks the service to create the element.
		/// </summary>
		public void Add()
		{
			if (!CanAdd()) { return; }
			var alias = SelectedItem;
			EnhQueryNode node = QueryProvider.QueryNodes.Single(n => string.Equals(alias, n.Alias));
			using (MessageContext())
			{
				InternalAdd(node);
				node.Hidden = false;
				_service.Create(alias);
			}
		}

		public bool CanRemove()
		{
			var alias = SelectedItem;
			if (string.IsNullOrEmpty(alias)) { return false; }
			return ItemsDict.ContainsKey(alias);
		}

		/// <summary>
		/// Mirrors Add: drops the item and filter, marks the node hidden, then has the service
		/// delete the element.
		/// </summary>
		public void Remove()
		{
			if (!CanRemove()) { return; }
			var alias = SelectedItem;
			EnhQueryNode node = QueryProvider.QueryNodes.Single(n => string.Equals(alias, n.Alias));
			using (MessageContext())
			{
				if (ItemsDict.ContainsKey(alias))
				{
					ItemsDict.Remove(alias);
				}
				RemoveFilter(alias);
				node.Hidden = true;
				_service.Delete(alias);
			}
		}

		#endregion ToolBar

		# region SearchFilter

		/// <summary>
		/// Uses only filters whose value was modified, and skips any whose mapping is null or not
		/// complete. A new SearchGroup is assigned on every call.
		/// </summary>
		private void ComputeSearchFilter()
		{
			IEnumerable<SearchNode> searchs = FiltersDict
				.Select(pair => pair.Value)
				.Where(item => item.IsFilterModified)
				.Select(f => EnhQueryFilterMapper.Map(f));

			var sg = new SearchGroup();
			foreach (var s in searchs.Where(f => f != null && !f.IsNotCompleted()))
			{
				sg.AddSearch(s);
			}

			SearchFilter = sg;
		}

		private SearchGroup _searchFilter;
		public SearchGroup SearchFilter
		{
			get { return _searchFilter; }
			internal set
			{
				if (Equals(_searchFilter, value)) { return; }
				_searchFilter = value;
				NotifyPropertyChanged("SearchFilter");
			}
		}

		private IDictionary<string, OrderTypes> _sortOrders;
		/// <summary>
		/// Keeps only filters with a modified order and sorts them by OrderPriority, with missing
		/// priorities placed after all set ones via Int32.MaxValue. Priorities 2, none and 1 are
		/// taken in the order 1, 2, none. ToDictionary throws if two filters share an alias.
		/// </summary>
		private void ComputeSortOrders()
		{
			IDictionary<string, OrderTypes> sortOrders = FiltersDict.Select(pair => pair.Value)
				.Where(item => item.IsOrderModified)
				.OrderBy(o => o.OrderPriority.HasValue ? o.OrderPriority.GetValueOrDefault() : Int32.MaxValue)
				.ToDictionary(o => o.Alias, o => o.Order);

			SortOrders = sortOrders;
		}

		public IDictionary<string, OrderTypes> SortOrders
		{
			get { return _sortOrders; }
			internal set
			{
				if (Equals(_sortOrders, value)) { return; }
				_sortOrders = value;
				NotifyPropertyChanged("SortOrders");
			}
		}

		# endregion SearchFiter

		#region ValuesIn

		/// <summary>
		/// Toggles the panel: if it is already open for this filter, it closes it instead. Each
		/// value becomes an item whose Value is its index as a string and whose Description is its
		/// text or "NULL". ValuesIn [5, null] gives ("0","5") and ("1","NULL"). Both lists start
		/// with the same items, so every entry starts checked.
		/// </summary>
		public void ShowValuesIn(object obj)
		{
			if (obj == null) { throw new ArgumentNullException("obj"); }
			if (!CanShowValuesIn(obj)) { return; }
			var alias = (string) ((ICommandParameter) obj).CommandParameter;
			EnhQueryFilter filter = FiltersDict[alias];
			if (filter.ValuesInPanelShown)
			{
				if (Logger.IsInfoEnabled())
				{
					Logger.Info("ValuesInPanel already opened for filter '{0}'", alias);
				}
				CloseValuesIn();
				return;
			}
			IList<object> valuesIn = filter.ValuesIn;
			var availableValues = new List<RangeValueItem>(valuesIn.Count);
			for (var i = 0; i < valuesIn.Count; i++)
			{
				var value = valuesIn[i];
				var description = (value != null) ? Convert.ToString(value) : "NULL";
				var availableValue = new RangeValueItem
				{
					Value = Convert.ToString(i),
					Description = description,
				};
				availableValues.Add(availableValue);
			}
			ValuesInItems = new RangeValuesList(availableValues);
			ValuesInCheckedItems = new RangeValuesList(availableValues);
			_service.ShowValuesIn(alias);
		}

		/// <summary>
		/// The panel can be shown only for an existing filter that has EnabledIn and at least one
		/// value.
		/// </summary>
		public bool CanShowValuesIn(object obj)
		{
			if (obj == null) { throw new ArgumentNullException("obj"); }
			var alias = (string) ((ICommandParameter) obj).CommandParameter;
			if (!FiltersDict.ContainsKey(alias)) { return false; }
			EnhQueryFilter filter = FiltersDict[alias];
			if (!filter.EnabledIn) { return false; }
			IList<object> valuesIn = filter.ValuesIn;
			return valuesIn != null && valuesIn.Any();
		}

		private RangeValuesList _valuesInItems;
		public RangeValuesList ValuesInItems
		{
			get { return _valuesInItems; }
			set
			{
				_valuesInItems = value;
				NotifyPropertyChanged("ValuesInItems");
			}
		}

		private RangeValuesList _valuesInCheckedItems;
		public RangeValuesList ValuesInCheckedItems
		{
			get { return _valuesInCheckedItems; }
			set
			{
				_valuesInCheckedItems = value;
				NotifyPropertyChanged("ValuesInCheckedItems");
			}
		}

		/// <summary>
		/// Relies on ValuesInItems matching filter.ValuesIn index by index, as built by
		/// ShowValuesIn. Each unchecked position is set to null, and all nulls are then dropped, so
		/// an entry that was null to begin with goes too even if still checked.
		/// </summary>
		public void ModifyValuesIn(object obj)
		{
			var alias = (string) ((ICommandParameter) obj).CommandParameter;
			EnhQueryFilter filter = FiltersDict[alias];
			IList<object> valuesIn = filter.ValuesIn;
			for (var i = 0; i < ValuesInItems.Count; i++)
			{
				RangeValueItem item = ValuesInItems[i];
				if (!ValuesInCheckedItems.Contains(item))
				{
					valuesIn[i] = null;
				}
			}
			using (MessageContext())
			{
				var notNullvalues = valuesIn.Where(v => v != null).ToList();
				valuesIn.Clear();
				foreach (var value in notNullvalues)
				{
					filter.Value = value;
				}
				CloseValuesIn();
			}
		}

		/// <summary>
		/// Empties both lists before the service closes the panel, so no stale values are shown
		/// next time.
		/// </summary>
		public void CloseValuesIn()
		{
			using (MessageContext())
			{
				ValuesInItems = new RangeValuesList();
				ValuesInCheckedItems = new RangeValuesList();
				_service.CloseValuesIn();
			}
		}

		#endregion ValuesIn

		/// <summary>
		/// An empty SelectedLayout, or a name with no stored layout such as the default's,
		/// reinitialises from the default provider with forceOriginalQueryProvider true.
		/// </summary>
		private void TryLoadSelectedLayout()
		{
			IComponentSettingsItemDescriptor settingsLayout = null;
			if (!string.IsNullOrEmpty(SelectedLayout))
			{
				// Retrieve layout from db
				settingsLayout = LightDescriptorProvider.Instance.GetComponentSettings(_componentSettingsSearch, SelectedLayout);
			}
			if (settingsLayout == null)
			{
				Initialize(_defaultQueryProvider, true);
				return;
			}

			// Retrieve IEnhQueryProvider from serialized json and start with initialization
			IEnhQueryProvider enhQueryProvider = Utils.FromJSON<EnhQueryProvider>(settingsLayout.SerializedData);
			// The old provider's handler is detached here because ResetAll does not detach it.
			// InternalInit does not attach the handler to the new provider, so that is done below.
			var oldgvreQp = QueryProvider as ICanHandleGetRuntimeValueRequest;
			if (oldgvreQp != null)
			{
				oldgvreQp.GetRuntimeValueRequest -= OnGetRuntimeValueRequest;
			}
			ResetAll(false);
			// Assigned and initialised inside one message context, like the first initialisation.
			using (MessageContext())
			{
				QueryProvider = enhQueryProvider;
				InternalInit();
			}
			var newgvreQp = QueryProvider as ICanHandleGetRuntimeValueRequest;
			if (newgvreQp != null)
			{
				newgvreQp.GetRuntimeValueRequest += OnGetRuntimeValueRequest;
			}
		}

		/// <summary>
		/// Saves the active provider first, and the service opens the editor for the identifier
		/// that save returns.
		/// </summary>
		public void StartEditLayout()
		{
			var enhQueryObjectId = _service.SaveQueryProvider(QueryProvider);
			_service.StartEditlayout(enhQueryObjectId);
		}

		/// <summary>
		/// ResetAll(false) detaches the dictionary and filter handlers and disposes the active
		/// provider.
		/// </summary>
		protected override void DisposeManagedResources()
		{
			base.DisposeManagedResources();
			ResetAll(false);
		}
	}
}
