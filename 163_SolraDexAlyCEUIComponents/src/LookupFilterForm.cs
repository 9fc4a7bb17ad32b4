/*
 * A resizable lookup dialog where the user picks which query fields are shown and edits advanced
 * filters on the enhanced query control. Setup checks the caller info and lookup name, creates the
 * view model and binder, then builds three docked areas. The left area is a tree grid of fields,
 * the bottom area an export button, and the main area the query control, which is bound to the
 * view model's QueryProvider, SearchFilter and SortOrders. PreOpen later adds the entity name to
 * the caption and binds the tree. A SelectedItem change in the view model is passed on to the
 * query control, and disposing the form removes that handler.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Components.Shortcuts;
using SolraDex.AlyCE.UI.Common.Forms;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.ViewModels;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Components.Forms.Data;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Utilities;

namespace SolraDex.AlyCE.UI.Components
{
	internal class LookupFilterForm : BaseLookupForm
	{
		protected override string ComponentName
		{
			get { return "SolraDex.AlyCE.UI.Components"; }
		}

		protected override string FormName
		{
			get { return "SolraDex.AlyCE.UI.Components.LookupFilterForm"; }
		}

		/// <summary>
		/// Setups the <c>BaseLookupForm</c>
		/// </summary>
		public override void Setup()
		{
			// Setup stops before anything is built when no caller info is present.
			if (CallerInfo == null)
			{
				throw new ArgumentException("ExternalCallerInfo should be not null!");
			}

			// The lookup arguments arrive as XML and are read into the filter-specific DTO.
			LookupFilterInfoDTO lookupInfo = TryGetLookupInfoFromArgs<LookupFilterInfoDTO>(SerializationType.Xml);

			string lookupName = lookupInfo.LookupName;

			if (string.IsNullOrEmpty(lookupName))
			{
				throw new ArgumentException("LookupName null");
			}

			Caption = "Filtri avanzati";

			// The size is only a starting point, because Resizable is set to true just below.
			LayoutInfo = new AbsoluteLayoutInfo(new Size(825, 450));

			LayoutManager = new DockLayoutManager();

			Resizable = true;

			LookupFilterFormViewModel viewModel = new LookupFilterFormViewModel(this, lookupInfo);
			// The binder must exist before CreateBottomPanel and CreateMainPanel, because both
			// register bindings on it.
			Binder = new ModelBinder(viewModel);

			DataContext = viewModel;

			// The left and bottom frames dock to explicit sides. The query control, added last,
			// gets a DockLayoutInfo with no side given.
			CreateLeftPanel(lookupName);
			CreateBottomPanel();
			CreateMainPanel(); 

			// The handler reads _enhQuery, so it is attached only after CreateMainPanel has
			// assigned that field.
			viewModel.PropertyChanged += OnViewModelPropertyChanged;
		}

		/// <summary>
		/// Occurs when [view model property changed].
		/// </summary>
		/// <param name="sender">The sender.</param>
		/// <param name="args">The <see cref="PropertyChangedEventArgs"/> instance containing the event data.</param>
		private void OnViewModelPropertyChanged(object sender, PropertyChangedEventArgs args)
		{
			if (sender == null)
			{
				throw new ArgumentNullException("sender");
			}

			if (args == null)
			{
				throw new ArgumentNullException("args");
			}

			// Only SelectedItem changes matter here; any other property name is ignored.
			if (!Equals(args.PropertyName, "SelectedItem"))
			{
				return;
			}

			// The item is read from the DataContext view model, not from sender.
			RangeValueItem selectedItem = ((LookupFilterFormViewModel) DataContext).SelectedItem;

			if (selectedItem == null)
			{
				return;
			}

			TMSEnhQueryViewModel viewModel = (TMSEnhQueryViewModel) _enhQuery.DataContext;

			// The selection is forwarded only if the query control offers that item, and it is
			// passed as the item's string conversion.
			if (viewModel.AvailableItems.Contains(selectedItem))
			{
				viewModel.SelectedItem = (string) selectedItem;
			}
		}

        /// <summary>
        /// Creates the left panel.
        /// </summary>
        /// <param name="lookupName">Name of the lookup.</param>
        private void CreateLeftPanel(string lookupName)
		{
			TMSFrame leftFrame = new TMSFrame
			{
				HasBorder = false
			};
			leftFrame.LayoutInfo = new DockLayoutInfo(DockStyle.Left, 200);
			leftFrame.LayoutManager = new DockLayoutManager();
			AddControl(leftFrame);

			// The grid is kept in a field so that PreOpen can bind its data later.
			_treeField = CreateGridTree();
			leftFrame.AddControl(_treeField);
		}

		/// <summary>
		/// Creates the grid tree.
		/// </summary>
		/// <returns></returns>
		internal TMSGrid CreateGridTree()
		{
			TMSGrid result = new TMSGrid("Campi")
			{
				LayoutInfo = new DockLayoutInfo(),
				GridType = TMSGrid.GridTypes.Display,
				Editable = true
			};

			// The grid has an editable boolean column and a text column, whose headers come from
			// message codes.
			result.Columns.Add(new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(51652), "Selezionato", TMSGrid.ColumnType.Boolean, false) { Editable = true });
			result.Columns.Add(new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(21091), "Descrizione", TMSGrid.ColumnType.Text, false));

			return result;
		}

		/// <summary>
		/// Creates the bottom panel.
		/// </summary>
		private void CreateBottomPanel()
		{
			TMSFrame leftFrame = new TMSFrame
			{
				HasBorder = false
			};
			leftFrame.LayoutInfo = new DockLayoutInfo(DockStyle.Bottom, 30);
			leftFrame.LayoutManager = new StackLayoutManager(Orientation.Horizontal, stretch: true);
			AddControl(leftFrame);

			//btnExport
			TMSButton _btnExport;
			// The same button is held through two variables. The interface reference is used below
			// to register its shortcuts on the form.
			ICanProvideExternalShortcuts buttonAdapterShortcut = _btnExport = new TMSButton() { LayoutInfo = new StackLayoutInfo(100) { Margin = new Thickness(2) }, Style = TMSButton.ButtonStyle.Default, Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(2859), Image = "esporta", ImageDimension = ImageDimension.Large };
			leftFrame.AddControl(_btnExport);
			// A click runs the view model command named "Export".
			Binder.Add(_btnExport, new CommandPropertyBindingConfig("Export"));

			this.AddExternalShortcuts(buttonAdapterShortcut.ExternalShortcuts);
		}

        /// <summary>
        /// Creates the main panel.
        /// </summary>
		private void CreateMainPanel()
		{
			////Aggiunta del controllo EnhQuery con LayoutInfo dedicati
			_enhQuery = new TMSEnhQuery()
			{
				LayoutInfo = new DockLayoutInfo
				{
					Margin = new Thickness(5)
				},
				HandleOrdering = false
			};
			AddControl(_enhQuery);

			// Each binding links the query control to the view model property with the same name.
			Binder.Add(_enhQuery, new QueryProviderPropertyBindingConfig("QueryProvider"));
			Binder.Add(_enhQuery, new SearchFilterPropertyBindingConfig("SearchFilter"));
			Binder.Add(_enhQuery, new SortOrdersPropertyBindingConfig("SortOrders"));
		}

		#region BaseLookupForm Members

		/// <summary>
		/// Prepares the form before opening.
		/// </summary>
		/// <returns></returns>
		public override bool PreOpen()
		{
			// If the base preparation fails, the caption and tree binding are skipped and the form
			// does not open.
			if (!base.PreOpen())
			{
				return false;
			}

			QueryDescriptor queryDescriptor = ((BaseLookupFormViewModel) DataContext).CurrentQueryDescriptor;

			// If the root entity is "Clienti", the caption becomes "Filtri avanzati 'Clienti'".
			Caption += String.Format(" '{0}'", queryDescriptor.Root.EntityName);

			// Binding reads TreeData, whose getter builds the tree on its first access.
			Binder.Add(_treeField, new GridDataPropertyBindingConfig("TreeData"));
			return true;
		}

		#endregion ///BaseLookupForm

		#region Form Controls

		/// <summary>
		/// Disposes the managed resources.
		/// </summary>
		protected override void DisposeManagedResources()
		{
			// This removes the handler attached in Setup, so the view model's event no longer
			// refers to the disposed form.
			if (DataContext != null)
			{
				BaseLookupFormViewModel viewModel = (BaseLookupFormViewModel) DataContext;
				viewModel.PropertyChanged -= OnViewModelPropertyChanged;
			}

			base.DisposeManagedResources();
		}

		#endregion /// Form Controls

		private TMSEnhQuery _enhQuery;

		private TMSGrid _treeField;
	}
}
