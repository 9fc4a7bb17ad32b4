/*
 * View model for the lookup filter dialog. Initialize must run exactly once. It loads the grid
 * layout, lists one field per layout column, marks the visible ones as checked, and builds the
 * query provider with the filters and the lookup's search column first. TreeData builds the field
 * tree lazily from the same layout, and every tree item receives the same CheckedFields list.
 * TakeDataForCallerProgram writes the checked state back into the columns' Visible flags, saves
 * the layout, and returns XML with the lookup name, layout id and filters.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Forms;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;
using SolraDex.AlyCE.Utilities;
using SolraDex.AlyCE.UI.Components.Forms.Data;

namespace SolraDex.AlyCE.UI.Components
{
	internal class LookupFilterFormViewModel : BaseLookupFormViewModel
	{
		/// <summary>
		/// Holds one item per grid layout column, filled in Initialize.
		/// </summary>
		private readonly RangeValuesList _fieldsList;
		/// <summary>
		/// Holds the string forms of the checked fields. The same list is handed to every tree
		/// item, so their check changes land here.
		/// </summary>
		private readonly IList<string> _checkedFields;
		private RangeValueItem _selectedItem;
		private IEnhQueryProvider _queryProvider;
		private SearchGroup _searchFilter;
		private IDictionary<string, OrderTypes> _sortOrders;
		private IData _treeDati;

		internal LookupFilterFormViewModel(IUIService uiService, LookupFilterInfoDTO lookupInfo) : base(uiService, lookupInfo)
		{
			_fieldsList = new RangeValuesList();
			_checkedFields = new List<string>();
		}

		public RangeValuesList FieldsList
		{
			get { return _fieldsList; }
		}

		public IList<string> CheckedFields
		{
			get { return _checkedFields; }
		}

		public RangeValueItem SelectedItem
		{
			get { return _selectedItem; }
			set
			{
				// This equality check stops an unchanged item from raising the event, which would
				// otherwise rerun the form's handler.
				if (Equals(_selectedItem, value))
				{
					return;
				}

				_selectedItem = value;
				NotifyPropertyChanged("SelectedItem", false);
			}
		}

		/// <summary>
		/// The layout is null until Initialize assigns it, and Initialize uses that null to detect
		/// a second call.
		/// </summary>
		private GridLayout CurrentGridLayout { get; set; }

		private void RetrieveGridLayout()
		{
			GridLayout gridLayout = GetGridLayout((LookupFilterInfoDTO) LookupInfo);

			CurrentGridLayout = gridLayout;
		}

		#region /// Query

		/// <summary>
		/// Ottiene o imposta il valore di QueryProvider
		/// </summary>
		/// <value>Valore di QueryProvider</value>
		public IEnhQueryProvider QueryProvider
		{
			get { return _queryProvider; }
			// Unlike SelectedItem, these setters raise the change notice even when the value is
			// the same.
			set
			{
				_queryProvider = value;
				NotifyPropertyChanged("QueryProvider", false);
			}
		}

		/// <summary>
		/// Ottiene o imposta il valore di SearchFilter
		/// </summary>
		/// <value>Valore di SearchFilter</value>
		public SearchGroup SearchFilter
		{
			get { return _searchFilter; }
			set
			{
				_searchFilter = value;
				NotifyPropertyChanged("SearchFilter", false);
			}
		}

		/// <summary>
		/// Ottiene o imposta il valore di SortOrders
		/// </summary>
		/// <value>Valore di SortOrders</value>
		public IDictionary<string, OrderTypes> SortOrders
		{
			get { return _sortOrders; }
			set
			{
				_sortOrders = value;
				NotifyPropertyChanged("SortOrders", false);
			}
		}

		#endregion /// Query

		#region BaseLookupFormViewModel

		/// <Summary>
		/// Initialize
		/// </Summary>
		protected internal override void Initialize()
		{
			base.Initialize();
			// The filters are stored before the provider is built, so the With(SearchFilter) step
			// below receives them.
			SearchFilter = LookupInfo.Filters;

			//questo controllo mi serve per non far m`i reinizializzare il tutto
			if (CurrentGridLayout != null)
			{
				throw new Exception("CurrentGridLayout not null: initialization already called?");
			}

			RetrieveGridLayout();

			if (CurrentGridLayout == null)
			{
				throw new Exception("CurrentGridLayout null: initialization error");
			}

			foreach (QueryColumn c in CurrentGridLayout.Cols)
			{
				string alias = c.Alias;
				RangeValueItem rangeValueItem = new RangeValueItem { Value = alias, Description = c.Title };
				_fieldsList.Add(rangeValueItem);

				if (c.Visible)
				{
					// TakeDataForCallerProgram later compares these strings with column aliases,
					// so a column stays visible only if its string matches its alias.
					_checkedFields.Add((string) rangeValueItem);
				}
			}

			string name = GetType().Name;
			string lookupName = LookupInfo.LookupName;
			// For a lookup named "Articoli", the identifier is
			// "LookupFilterFormViewModel_Articoli".
			string customIdentifier = string.Format("{0}_{1}", name, lookupName);

			if (Logger.IsInfoEnabled())
			{
				Logger.Info("EnhQueryProvider identifier: '{0}'", customIdentifier);
			}

			EnhQueryProvider queryProvider = CurrentQueryDescriptor.CreateEnhQueryProvider(customIdentifier)
				.AsDefault()
				.Without(CurrentGridLayout)
				.With(SearchFilter)
				.AtLeast(5);

			//Metto le colonne delle ricerche in testa alla lista così appariranno prima.
			LookupFilterInfoDTO lookup = (LookupFilterInfoDTO) LookupInfo;
			string columnAlias = lookup.ColumnAlias;

			if (!string.IsNullOrEmpty(columnAlias))
			{
				// The node matching the search alias gets key -1 and all other nodes get 0.
				// OrderBy is stable, so nodes A, B, C with alias B become B, A, C.
				IOrderedEnumerable<EnhQueryNode> sortedQueryNodes = from x in queryProvider.QueryNodes
					orderby (Equals(columnAlias, x.Alias) ? -1 : 0)
					select x;

				queryProvider.QueryNodes = sortedQueryNodes.ToList();
			}

			QueryProvider = queryProvider;
		}

		#endregion /// BaseLookupFormViewModel

		#region ///BaseFormViewModel

		/// <summary>
		/// Takes the data for caller program.
		/// </summary>
		/// <returns>String for caller</returns>
		protected internal override string TakeDataForCallerProgram()
		{
			// A snapshot of the checked fields is taken before the columns are changed.
			IList<string> checkedFields = CheckedFields.ToList();
			GridLayout copiaCurrentGridLayout = CurrentGridLayout;

			foreach (QueryColumn c in copiaCurrentGridLayout.Cols)
			{
				// For checked fields {"A"} and columns A and B, column A becomes visible and
				// column B hidden.
				c.Visible = checkedFields.Contains(c.Alias);
			}

			// The saved layout's id goes to the caller in the DTO.
			string gridLayoutId = SetGridLayout(copiaCurrentGridLayout);

			LookupFilterInfoDTO r = new LookupFilterInfoDTO
			{
				LookupName = LookupInfo.LookupName,
				GridLayoutId = gridLayoutId,
			};

			// A null filter is sent as an empty SearchGroup.
			r.OverrideFiltersStatus(SearchFilter ?? new SearchGroup());

			return Utils.ToXML(r);
		}

		#endregion ///BaseFormViewModel

		#region /// Treegrid

		/// <summary>
		/// Ottiene o imposta il valore di TreeData
		/// </summary>
		/// <value>Valore di TreeData</value>
		public IData TreeData
		{
			get
			{
				// The tree is built on the first read and then reused until the setter replaces
				// it.
				if (_treeDati == null)
				{
					_treeDati = CreatiTreeData();
				}

				return _treeDati;
			}
			set { _treeDati = value; }
		}

		public IData CreatiTreeData()
		{
			// The query descriptor is fetched here if it has not been loaded yet, because the tree
			// loader below reads it.
			if (CurrentQueryDescriptor == null)
			{
				RetrieveQueryDescriptor();
			}

			QueryDescriptorNode root = FrameworkServices.MetadataInspector.GetRoot("EnhQEditLayoutNotGenCO");

			QueryDescriptor queryDescriptor = new QueryDescriptor();
			queryDescriptor.Root = root;

			queryDescriptor.SelectList.Add(root.Childs.Find("Selezionato"));
			queryDescriptor.SelectList.Add(root.Childs.Find("Descrizione"));

			// The items come from the grid layout columns, not from the descriptor's select list.
			IList<ITreeViewContent> listaElementi = LoadOnlySelectedNodesFromGridLayout();

			return new DataTreeView(listaElementi)
			{
				GridDataLoad = TMSGrid.DataLoad.Full
			};
		}

		/// <summary>
		/// Columns whose node sits directly under the root become top-level items. Deeper columns
		/// contribute their parent node once, keyed by the parent's alias. For columns X (root
		/// child), Y.a and Y.b, the result is X followed by Y.
		/// </summary>
		private IList<ITreeViewContent> LoadOnlySelectedNodesFromGridLayout()
		{
			if (CurrentGridLayout == null)
			{
				throw new Exception("CurrentGridLayout null: initialization error");
			}

			IList<ITreeViewContent> listaElementi = new List<ITreeViewContent>();

			// Mi conservo una associazione nomeNodo/Nodo.
			Dictionary<string, QueryDescriptorNode> parentReferences = new Dictionary<string, QueryDescriptorNode>();

			foreach (BaseColumn c in CurrentGridLayout.Cols)
			{
				QueryDescriptorNode node = CurrentQueryDescriptor.GetNode(c.FieldName);

				// A column whose field has no node in the descriptor is logged and left out of the
				// tree.
				if (node == null)
				{
					if (Logger.IsInfoEnabled())
					{
						Logger.Info("Una colonna non ha una select corrispettiva: {0}", c.FieldName);
					}

					continue;
				}

				if (node.Parent.IsRoot)
				{
					listaElementi.Add(new LookupFilterTreeViewContent(node, CheckedFields, CurrentQueryDescriptor, false));
					continue;
				}

				// Only the first node seen for a given parent alias is stored.
				if (!parentReferences.ContainsKey(node.Parent.Alias))
				{
					parentReferences[node.Parent.Alias] = node.Parent;
				}
			}

			// The parent items are appended after all root-level column items.
			foreach (QueryDescriptorNode node in parentReferences.Values)
			{
				listaElementi.Add(new LookupFilterTreeViewContent(node, CheckedFields, CurrentQueryDescriptor, false));
			}

			return listaElementi;
		}

		/// <summary>
		/// This loader builds items from the descriptor's select list, then adds each root child
		/// that is a table or view with children.
		/// </summary>
		private IList<ITreeViewContent> LoadOnlySelectedNodesFromQueryDescriptor()
		{
			IList<ITreeViewContent> listaElementi = new List<ITreeViewContent>();

			foreach (QueryDescriptorSelectElement select in CurrentQueryDescriptor.SelectList)
			{
				listaElementi.Add(new LookupFilterTreeViewContent(select.Node, CheckedFields, CurrentQueryDescriptor, false));
			}

			foreach (QueryDescriptorNode node in CurrentQueryDescriptor.Root.Childs)
			{
				if ((node.Type == QueryDescriptorNodeType.Table || node.Type == QueryDescriptorNodeType.View) && node.Childs.Any())
				{
					listaElementi.Add(new LookupFilterTreeViewContent(node, CheckedFields, CurrentQueryDescriptor, false));
				}
			}

			return listaElementi;
		}

		/// <summary>
		/// This loader adds every root child and passes true as the last argument, unlike the two
		/// loaders above.
		/// </summary>
		private IList<ITreeViewContent> LoadAllNodes()
		{
			IList<ITreeViewContent> listaElementi = new List<ITreeViewContent>();

			foreach (QueryDescriptorNode node in CurrentQueryDescriptor.Root.Childs)
			{
				listaElementi.Add(new LookupFilterTreeViewContent(node, CheckedFields, CurrentQueryDescriptor, true));
			}

			return listaElementi;
		}

		#endregion /// Treegrid
	}
}
