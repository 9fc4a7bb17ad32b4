/*
 * Provides a grid-management toolbar whose record buttons (save, cancel, delete, new by default)
 * act on a bound grid's data and focused row. Each instance creates its own view model, which
 * serves as DataContext and feeds a private ModelBinder. Two internal dependency properties
 * receive the grid's data and focused row and pass them to the view model from their coerce
 * callbacks. When the view model raises changes, OnPropertyChanged writes the values back into
 * those properties. Subscribe must run before Activate: it copies the grid's binding paths, and
 * HandleBindings uses those paths to register the properties in the form's binder.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using SMM = System.Windows.Media;

using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row;
using SolraDex.AlyCE.UI.Common.Descriptors;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;
using SolraDex.AlyCE.UI.Common.Descriptors.Application;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid {



	public class BRIRENEXToolbarGrid : BaseToolbar, IComplexControlService, IWithBinderService, ICanSubscribeSetBinding {


		#region CONST/FIELDS
		/// <summary>
		/// Button set used by the constructor that takes only orientation and invert.
		/// </summary>
		private const ToolbarConfiguration DefaultConfiguration = ToolbarConfiguration.Registra | ToolbarConfiguration.Annulla | ToolbarConfiguration.Elimina | ToolbarConfiguration.Nuovo; 
		/// <summary>
		/// Created lazily on the first GetMessageContextService call and then reused for the
		/// toolbar's lifetime.
		/// </summary>
		private IMessageContextService _messageContext;
		/// <summary>
		/// Holds the DataProperty path of the grid passed to Subscribe. It stays null when that
		/// grid has no binding, and HandleBindings then skips it with a warning.
		/// </summary>
		private GridToolBarDataPropertyBindingConfig _dataToolbarBinding;
		private GridToolBarRowFocusedPropertyBindingConfig _rowFocusedBinding;

		#endregion

		#region PROPERTIES
		public INotifyPropertyChanged DataContext { get; private set; }

		public IBinder Binder { get; private set; } 
		#endregion

		#region CREAZIONE
		public BRIRENEXToolbarGrid(System.Windows.Controls.Orientation orientation = System.Windows.Controls.Orientation.Horizontal, Boolean invert = false)
			: this(DefaultConfiguration, orientation, invert) { }

		/// <summary>
		/// crea un nuovo toolbar di gestione grid
		/// </summary>
		public BRIRENEXToolbarGrid(ToolbarConfiguration configs, Orientation orientation = Orientation.Horizontal, Boolean invert = false) : this(configs, null , orientation, invert) { }


		/// <summary>
		/// All constructors end here. The view model is subscribed before it is exposed, so its
		/// change notifications always reach OnPropertyChanged.
		/// </summary>
		public BRIRENEXToolbarGrid(ToolbarConfiguration configs, IList<AdditionalButtonDescriptor> additionalButtonsDescriptors, Orientation orientation = Orientation.Horizontal, Boolean invert = false)
			: base(configs, additionalButtonsDescriptors, orientation, invert) {
			var vm = new BRIRENEXToolbarGridViewModel(this);
			vm.PropertyChanged += OnPropertyChanged;
			// The private Binder wraps the view model, so buttons bound through it in Initialize
			// run the view model's commands.
			Binder = new ModelBinder(vm);
			DataContext = vm;


		}
		#endregion

		#region Properties

		#region OVERRIDE
		protected override BRIRENEXButton.ButtonStyle ButtonStyle {
			get { return BRIRENEXButton.ButtonStyle.Image; }
		}

		protected override Thickness Thickness {
			get { return new Thickness(0, 0, 0, 0); }
		}
		#endregion

		#region internal
		/// <summary>
		/// The setter is private and is called only from OnPropertyChanged; incoming values reach
		/// the view model through the coerce callback instead.
		/// </summary>
		internal IData DataToolBar {
			get {
				return (IData)GetValue(GridToolBarDataProperty);
			}
			private set {
				this.TrySetValue(GridToolBarDataProperty, value, false); 
			}
		}
		internal IRow RowFocusedToolBar {
			get {
				return (IRow)GetValue(ToolBarRowFocusedProperty);
			}
			set {
				this.TrySetValue(ToolBarRowFocusedProperty, value, false);
			}
		}

		/// <summary>
		/// The third PropertyMetadata argument is a coerce callback, not a change callback, so it
		/// runs on every set attempt, including a set to the same value.
		/// </summary>
		internal static readonly DependencyProperty GridToolBarDataProperty =
			DependencyProperty.Register("DataToolBar", typeof(IData), typeof(BRIRENEXToolbarGrid),
										new PropertyMetadata(default(IData), null, OnGridDataChangedForched));



		/// <summary>
		/// Hands the incoming value to the view model and returns it unchanged, so the property
		/// always keeps exactly what was assigned.
		/// </summary>
		private static object OnGridDataChangedForched(DependencyObject sender, object baseValue) {
			if (sender == null) {
				throw new ArgumentNullException("sender");
			}
			var grid = (BRIRENEXToolbarGrid)sender;
			var newValue = (IData)baseValue;
			// The view model's GridData setter raises no notification, so this push does not echo
			// back into DataToolBar.
			grid.NotificaViewModel(newValue);
			return baseValue;
		}

		private void NotificaViewModel(IData data) {
			using (MessageContext()) {
				((BRIRENEXToolbarGridViewModel)this.DataContext).GridData = data;
			}
		}



		internal static readonly DependencyProperty ToolBarRowFocusedProperty =
			DependencyProperty.Register("RowFocusedToolBar",
										typeof (IRow),
										typeof (BRIRENEXToolbarGrid),
										new PropertyMetadata(default(IRow), null,
															 OnGridToolPropertyChangedForched));



		/// <summary>
		/// Also a coerce callback. The view model sets the focused row and raises GridRowFocused,
		/// which calls back into RowFocusedToolBar. The loop ends there because the view model
		/// setter ignores a value equal to the current one.
		/// </summary>
		private static object OnGridToolPropertyChangedForched(DependencyObject sender, object basevalue) {
			if (sender == null) {
				throw new ArgumentNullException("sender");
			}
			var grid = (BRIRENEXToolbarGrid)sender;
			var newValue = (IRow)basevalue;
			grid.NotificaViewModel(newValue);
			return basevalue;
		}

		private void NotificaViewModel(IRow row) {
			using (MessageContext()) {
				((BRIRENEXToolbarGridViewModel)this.DataContext).GridRowFocused = row;
			}
		}
		#endregion


		#endregion

		#region OVERRIDE
		/// <summary>
		/// legare i comandi ai pulsanti
		/// </summary>
		/// <param name="binder"></param>
		public override void Initialize(IBinder binder) {
			if (binder == null) {
				throw new ArgumentNullException("binder");
			}
			// Buttons maps each button control to its command descriptor, and every button gets an
			// execute/can-execute binding.
			foreach (var item in this.Buttons) {
				var cd = item.Value;
				var b = item.Key;
				var bindingConfig = new CommandPropertyBindingConfig(cd.ExecuteCommand,
																	 cd.CanExecuteCommand);
				// Only an out target for TryParse; its starting value is never read.
				var config = ToolbarConfiguration.Annulla;
				// se definiti dalla toolbar, 
				// Binder si lega a this.DataContext
				// altrimenti ad binder
				if (!Enum.TryParse<ToolbarConfiguration>(Convert.ToString(b.Tag), out config)) {
					// A Tag that does not parse as a ToolbarConfiguration marks a button with no
					// built-in action, so its command binds through the caller's binder.
					binder.Add(b, bindingConfig);
				} else {
					// Built-in buttons bind through the toolbar's own Binder, whose source is the
					// view model.
					this.Binder.Add(b, bindingConfig);
				}
			}
		}

		/// <summary>
		/// Registers each button as a child control after the base registration.
		/// </summary>
		protected internal override void ComponentAdded() {
			base.ComponentAdded();
			foreach (var button in this.Buttons.Keys) {
				this.AddControl(button);
			}
		}

		/// <summary>
		/// The IsActive guard stops a second Activate from adding the same binding configs to the
		/// form binder again.
		/// </summary>
		public override void Activate() {
			if (this.IsActive) {
				return;
			}
			base.Activate();
			this.HandleBindings();
		}
		 
		#endregion

		#region EVENTHANDLING
		private void OnPropertyChanged(object sender, PropertyChangedEventArgs args) {
			var viewModel = sender as BRIRENEXToolbarGridViewModel;
			if (viewModel == null) {
				return;
			}
			if (args.PropertyName == "GridData") {
				// Wraps the view model's query descriptor in a new DataQuery instance rather than
				// reusing the old object, so the property receives a different reference after
				// every insert or delete.
				DataToolBar = new DataQuery( ((DataQuery)viewModel.GridData).QueryDesc);
				return;
			}
			if (args.PropertyName == "GridRowFocused") {
				// Flows back through the coerce callback into the view model; the setter's
				// equality check stops the loop.
				RowFocusedToolBar = viewModel.GridRowFocused;
				return;
			}
		}
		#endregion

		#region IComplexControlService Members
		IMessageContextService IComplexControlService.GetMessageContextService() {
			if (this._messageContext == null) {
				this._messageContext = new WrappedMessageContextService(this);
			}
			return this._messageContext;
		}

		#region IDisposable Members

		/// <summary>
		/// Unhooks the handler before disposing the view model, so no property change can call back
		/// into a toolbar that is being disposed.
		/// </summary>
		protected override void DisposeManagedResources() {
			base.DisposeManagedResources();
			if (this.DataContext != null) {
				this.DataContext.PropertyChanged -= this.OnPropertyChanged;
			}
			var dataContextDisposable = this.DataContext as IDisposable;
			if (dataContextDisposable != null) {
				dataContextDisposable.Dispose();
			}
			this.DataContext = null;
			if (this.Binder != null) {
				this.Binder.Dispose();
			}
			this.Binder = null;
		}
		#endregion


		#endregion
		#region ICanSubscribeSetBinding Members

		/// <summary>
		/// Only an BRIRENEXGrid is accepted; its binding paths are copied so the toolbar binds to
		/// the same sources.
		/// </summary>
		void ICanSubscribeSetBinding.Subscribe(ICanHandleSetBinding handler) {
			if (handler == null) {
				throw new ArgumentNullException("handler");
			}
			// Throws ArgumentException for any other handler type; only BRIRENEXGrid exposes the
			// DataProperty and RowFocusedProperty read below.
			var grid = handler as BRIRENEXGrid;
			if (grid == null) {
				throw new ArgumentException(
					string.Format("Expected 'BRIRENEXGrid' but was '{0}'", handler.GetType().Name));
			}
			// Each path is copied independently, so a grid with only one of the two bindings still
			// yields the other config.
			this.SetToolBarDataBinding(grid);
			this.SetToolBarRowFocusedBinding(grid);
		}

		private void SetToolBarDataBinding(BRIRENEXGrid grid) {
			var dataBinding = BindingOperations.GetBinding(grid, BRIRENEXGrid.DataProperty);
			if(dataBinding == null) {
				if(Logger.IsWarnEnabled()) {
					Logger.Warn("Expected NOT NULL Binding to BRIRENEXGrid.DataProperty");
				}
				return;
			}
			// Keeps only the path string. The toolbar later binds to the same source path through
			// the form binder, not to the grid itself.
			this._dataToolbarBinding = new GridToolBarDataPropertyBindingConfig(dataBinding.Path.Path);
		}

		private void SetToolBarRowFocusedBinding(BRIRENEXGrid grid) {
			var rowBinding = BindingOperations.GetBinding(grid, BRIRENEXGrid.RowFocusedProperty);
			if(rowBinding == null) {
				if(Logger.IsWarnEnabled()) {
					Logger.Warn("Expected NOT NULL Binding to BRIRENEXGrid.RowFocusedProperty");
				}
				return;
			}
			this._rowFocusedBinding = new GridToolBarRowFocusedPropertyBindingConfig(rowBinding.Path.Path);
		}

		#endregion

		#region Private Methods
		/// <summary>
		/// Needs a form found by TryGetForm. Without one it logs and returns, leaving both
		/// properties unbound until a later activation finds a form.
		/// </summary>
		private void HandleBindings() {
			var form = this.TryGetForm(true);
			if(form == null) {
				if(Logger.IsWarnEnabled()) {
					Logger.Warn("Expected NOT NULL BaseForm; Cannot initialize Bindings");
				}
				return;
			}
			if(this._dataToolbarBinding == null) {
				if(Logger.IsWarnEnabled()) {
					Logger.Warn("Not found Binding to DataProperty of BRIRENEXGrid. Toolbar cannot work correctly.");
				}
			} else {
				// Binds DataToolBar to the path copied from the grid's DataProperty, so the
				// toolbar and the grid share one data source.
				form.Binder.Add(this, this._dataToolbarBinding);
			}
			if(this._rowFocusedBinding == null) {
				if(Logger.IsWarnEnabled()) {
					Logger.Warn("Not found Binding to RowFocusedProperty of BRIRENEXGrid. Toolbar cannot work correctly.");
				}
			} else {
				form.Binder.Add(this, this._rowFocusedBinding);
			}
		}
		#endregion
	}
}
