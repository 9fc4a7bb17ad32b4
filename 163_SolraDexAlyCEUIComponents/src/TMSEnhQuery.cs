/*
 * Builds and drives a filter panel whose rows are created per filter alias and bound to a view
 * model through a ModelBinder. Init creates the view model and binder. Activate, or a
 * QueryProvider change while active, initializes the view model. Render builds the toolbar once
 * and one box of controls per FiltersDict entry, then materializes them inside a message context.
 * SearchFilter and SortOrders are copied both ways between the dependency properties and the view
 * model. The IEnhQueryService members add, delete, reorder and reset boxes, open a values overlay,
 * supply operator symbols and hand a query provider to a layout program through temporary
 * settings.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Data;

using Newtonsoft.Json;

using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Helpers;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Common.Queueing;
using SolraDex.AlyCE.Common.Serialization;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Descriptors.ClientModels;
using SolraDex.AlyCE.MetaData.Descriptors.ClientModels.UI;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Components.Shortcuts;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Extensibility;
using SolraDex.AlyCE.UI.Common.Extensions;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.UICommandsHandlers.TMSButton;
using SolraDex.AlyCE.UI.Common.Diagnostics;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Requires Init before Activate or Render, because the view model and binder that every later
    /// step casts and uses are only created there.
    /// </summary>
    public class TMSEnhQuery : TMSFrame
        , IEnhQueryService
        , IComplexControlService
        , IWithBinderService
    {
        /// <summary>
        /// The three properties below are registered with null defaults; each change callback
        /// forwards the new value to the view model.
        /// </summary>
        public static readonly DependencyProperty QueryProviderProperty;
        public static readonly DependencyProperty SearchFilterProperty;
        public static readonly DependencyProperty SortOrdersProperty;

        /// <summary>
        /// Created by the first Render and kept across later renders, so the toolbar is built and
        /// materialized only once.
        /// </summary>
        private TMSEnhQueryToolbar _toolbar;
        /// <summary>
        /// Holds the boxes of the current render; null before the first Render and after Reset, and
        /// the box-level service methods expect it to be set.
        /// </summary>
        private TMSEnhQueryContainer _container;

        /// <summary>
        /// The properties are registered before any instance exists, so the callbacks are wired for
        /// every instance.
        /// </summary>
        static TMSEnhQuery()
        {
            QueryProviderProperty = DependencyProperty.Register(
                "QueryProvider", typeof(IEnhQueryProvider), typeof(TMSEnhQuery)
                , new PropertyMetadata(null, OnQueryProviderChanged));
            SearchFilterProperty = DependencyProperty.Register(
                "SearchFilter", typeof(SearchGroup), typeof(TMSEnhQuery)
                , new PropertyMetadata(null, OnSearchFilterChanged));
            SortOrdersProperty = DependencyProperty.Register(
                "SortOrders", typeof(IDictionary<string, OrderTypes>), typeof(TMSEnhQuery)
                , new PropertyMetadata(null, OnSortOrdersChanged));

            // Fixed component and context names under which SaveQueryProvider stores, and
            // GetQueryProvider looks up, serialized providers.
            TempStoreDataSearch = new ComponentSettingsSearchDescriptor
            {
                ComponentName = typeof(TMSEnhQuery).Name,
                ContextName = "TempStoreData_EnhQ"
            };
        }

        private static void OnQueryProviderChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            if (sender == null)
            {
                throw new ArgumentNullException("sender");
            }

            TMSEnhQuery that = (TMSEnhQuery)sender;
            // An inactive component skips initialization here; Activate runs InternalInit later,
            // so a provider set before activation is still applied.
            if (that.IsActive)
            {
                that.InternalInit();
            }
        }

        public override void Activate()
        {
            InternalInit();
            base.Activate();
        }

        public IEnhQueryProvider QueryProvider
        {
            get { return (IEnhQueryProvider)GetValue(QueryProviderProperty); }
            set { this.TrySetValue(QueryProviderProperty, value, false); }
        }

        private static void OnSearchFilterChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            if (sender == null)
            {
                throw new ArgumentNullException("sender");
            }

            SearchGroup filters = (SearchGroup)args.NewValue;

            TMSEnhQuery that = (TMSEnhQuery)sender;
            // WPF runs this callback only when the effective value changes. Setting the same
            // instance back from OnDataContextPropertyChanged therefore does not call back into
            // the view model again.
            that.InternalInitSearchFilter(filters);
        }

        public SearchGroup SearchFilter
        {
            get { return (SearchGroup)GetValue(SearchFilterProperty); }
            set { this.TrySetValue(SearchFilterProperty, value, false); }
        }

        private static void OnSortOrdersChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            if (sender == null)
            {
                throw new ArgumentNullException("sender");
            }

            IDictionary<string, OrderTypes> dict = (IDictionary<string, OrderTypes>)args.NewValue;

            TMSEnhQuery that = (TMSEnhQuery)sender;
            that.InternalInitSortOrders(dict);
        }

        public IDictionary<string, OrderTypes> SortOrders
        {
            get { return (IDictionary<string, OrderTypes>)GetValue(SortOrdersProperty); }
            set { this.TrySetValue(SortOrdersProperty, value, false); }
        }

        /// <summary>
        /// Read only while boxes are created, so it must be set before Render. With true, each row
        /// gets the order-mode button and the priority field, and the later controls shift right.
        /// </summary>
        public bool HandleOrdering { get; set; }
        
        public INotifyPropertyChanged DataContext { get; private set; }
        public IBinder Binder { get; private set; }

        /// <summary>
        /// The base constructor argument and the dock layout are fixed here; HandleOrdering
        /// defaults to true.
        /// </summary>
        public TMSEnhQuery()
            : base(false)
        {
            this.HandleOrdering = true;

            this.LayoutManager = new DockLayoutManager();
        }

        protected internal override void Init(IComponentHost host)
        {
            base.Init(host);
            // The view model and binder are made here and not in Activate, so they exist before
            // any dependency-property callback or Render needs them.
            this.InternalSetup();
        }

        private void InternalSetup()
        {
            // The view model receives this component, so its commands can call back into the
            // IEnhQueryService members.
            TMSEnhQueryViewModel vm = new TMSEnhQueryViewModel(this);

            this.Binder = new ModelBinder(vm);

            this.DataContext = vm;
        }

        /// <summary>
        /// Returns without effect until both the view model and a query provider exist; whichever
        /// arrives last, Activate or the QueryProvider callback, completes the setup.
        /// </summary>
        private void InternalInit()
        {
            INotifyPropertyChanged dataContext = this.DataContext;
            if (dataContext == null)
            {
                return;
            }

            IEnhQueryProvider queryProvider = this.QueryProvider;
            if (queryProvider == null)
            {
                return;
            }

            TMSEnhQueryViewModel vm = (TMSEnhQueryViewModel)dataContext;
            vm.Initialize(queryProvider, false);

            // Subscribing after Initialize keeps changes raised during initialization from being
            // echoed into the dependency properties.
            dataContext.PropertyChanged += OnDataContextPropertyChanged;
        }

        private void InternalInitSearchFilter(SearchGroup filters)
        {
            // After Deactivate, DataContext is null, so values pushed through the dependency
            // property are dropped until Init runs again.
            INotifyPropertyChanged dataContext = this.DataContext;
            if (dataContext == null)
            {
                return;
            }

            TMSEnhQueryViewModel vm = (TMSEnhQueryViewModel)dataContext;
            vm.SearchFilter = filters;
        }

        private void InternalInitSortOrders(IDictionary<string, OrderTypes> dict)
        {
            INotifyPropertyChanged dataContext = this.DataContext;
            if (dataContext == null)
            {
                return;
            }

            TMSEnhQueryViewModel vm = (TMSEnhQueryViewModel)dataContext;
            vm.SortOrders = dict;
        }

        /// <summary>
        /// Only SearchFilter and SortOrders are copied back to the dependency properties, so
        /// external bindings follow edits made in the view model; other property names are ignored.
        /// </summary>
        private void OnDataContextPropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs args)
        {
            if (args == null)
            {
                throw new ArgumentNullException("args");
            }

            string prop = args.PropertyName;
            if (string.Equals("SearchFilter", prop))
            {
                TMSEnhQueryViewModel vm = (TMSEnhQueryViewModel)DataContext;
                SearchGroup filters = vm.SearchFilter;

                SearchFilter = filters;
            }
            else if (string.Equals("SortOrders", prop))
            {
                TMSEnhQueryViewModel vm = (TMSEnhQueryViewModel)DataContext;
                IDictionary<string, OrderTypes> dict = vm.SortOrders;

                SortOrders = dict;
            }
        }

        /// <summary>
        /// Returns true only when a new toolbar was made; Render uses this to materialize the
        /// toolbar just once.
        /// </summary>
        private bool CreateToolbar()
        {
            TMSEnhQueryToolbar toolbar = this._toolbar;
            if (toolbar != null)
            {
                return false;
            }

            toolbar = new TMSEnhQueryToolbar(this);
            toolbar.CreateAndAdd();

            this._toolbar = toolbar;
            return true;
        }

        public void Render()
        {
            // A second Render first tears down the previous container and any open values overlay
            // through Reset, so boxes are never duplicated.
            if (_container != null)
            {
                this.Reset();
            }

            bool toolbarCreated = this.CreateToolbar();

            TMSEnhQueryViewModel vm = (TMSEnhQueryViewModel)DataContext;

            this._container = new TMSEnhQueryContainer();
            this.AddControl(this._container);

            // Boxes are created in FiltersDict enumeration order. Create gives each new box the
            // next index, so the first entry gets index 0.
            foreach (KeyValuePair<string, EnhQueryFilter> item in vm.FiltersDict)
            {
                this.Create(item.Value);
            }

            // Width and tab order are fixed after all boxes exist, because both depend on the
            // whole set of boxes.
            this.FixControlsWidthAndTabIndexes();

            // The toolbar and container are materialized inside one message context, so their
            // creation is grouped together.
            using (this.MessageContext())
            {
                if (toolbarCreated)
                {
                    this._toolbar.Materialize();
                }
                this._container.Materialize();
            }
        }

        private void FixControlsWidthAndTabIndexes()
        {
            this.FixControlsWidth();
            this.FixTabIndexes();
        }

        /// <summary>
        /// Passes the largest ComponentWidth of all boxes to every box's SetControlsWidth so the
        /// value columns line up. With no boxes it returns early, because Max would throw on an
        /// empty list.
        /// </summary>
        private void FixControlsWidth()
        {
            IList<TMSEnhQueryBox> boxes = this._container.AllBoxes();
            if (boxes.Count == 0)
            {
                return;
            }

            double maxComponentWidth = boxes.Max(b => b.ComponentWidth);

            foreach (TMSEnhQueryBox box in boxes)
            {
                box.SetControlsWidth(maxComponentWidth);
            }
        }

        private void FixTabIndexes()
        {
            foreach (TMSEnhQueryBox box in this._container.AllBoxes())
            {
                box.SetTabIndexes();
            }
        }

        /// <summary>
        /// Builds one row for a filter. The x positions depend on HandleOrdering: with ordering
        /// xDiff is 50, so the alias field starts at 75, the comparer at 230, null handling at 285
        /// and the first value at 325; without ordering xDiff is 3, giving 28, 183, 238 and 278.
        /// </summary>
        private void Create(EnhQueryFilter item)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            string alias = item.Alias;
            if (string.IsNullOrEmpty(alias))
            {
                throw new ArgumentException("alias null", "item");
            }

            // The new index is one past the current maximum, not the count. For example, boxes
            // with indexes 0, 1 and 4 give 5, and an empty container gives 0.
            IList<TMSEnhQueryBox> boxes = this._container.AllBoxes();
            int maxIndex;
            if (boxes.Count != 0)
            {
                maxIndex = boxes.Max(b => b.Index) + 1;
            }
            else
            {
                maxIndex = 0;
            }

            TMSEnhQueryBox box = new TMSEnhQueryBox(this._container);
            box.Alias = alias;
            box.Index = maxIndex;

            this._container.AddControl(box);

            // The alias is the command parameter, so the shared ClearFilter command knows which
            // filter row it acts on; the same holds for the other buttons below.
            TMSButton btnClear = new TMSButton
                {
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(2, 5), new Size(20, 20)),
                    Style = TMSButton.ButtonStyle.Image,
                    Image = "filtro_elimina",
                    CommandParameter = alias,
                    IsOperation = false
                };

            box.AddControl(btnClear);

            this.Binder.Add(btnClear, new CommandPropertyBindingConfig("ClearFilter", "CanClearFilter"));

            int xDiff;
            if (this.HandleOrdering)
            {
                TMSButton btnMode = new TMSButton
                    {
                        LayoutInfo = new AbsoluteLayoutInfo(new Point(22, 5), new Size(20, 20)),
                        Style = TMSButton.ButtonStyle.Image,
                        CommandParameter = alias,
                        IsOperation = false
                    };

                // The mask allows a single digit, so order priorities range from 0 to 9. The value
                // binds two-way as a nullable int, and its editable state follows IsOrderModified.
                TMSTextValue tmsOrderPriority = new TMSTextValue
                    {
                        LayoutInfo = new AbsoluteLayoutInfo(new Point(44, 5), new Size(20, 20)),
                        Mask = "9",
                        MaskPlaceHolder = "0"
                    };

                box.AddControls(btnMode, tmsOrderPriority);

                this.Binder.Add(btnMode, new CommandPropertyBindingConfig("SetOrder", "CanSetOrder"));

                // The FiltersDict[alias] paths bind each control to the entry for this row's
                // alias, so a duplicate alias would bind two rows to the same filter.
                this.Binder.Add(btnMode, new OrderTypesToImagePropertyPropertyBindingConfig(string.Format("FiltersDict[{0}].Order", alias)));
                this.Binder.Add(tmsOrderPriority, new ValuePropertyBindingConfig(string.Format("FiltersDict[{0}].OrderPriority", alias), BindingMode.TwoWay, typeof(int?)));
                this.Binder.Add(tmsOrderPriority, new NotReadOnlyPropertyBindingConfig(string.Format("FiltersDict[{0}].IsOrderModified", alias)));

                xDiff = 50;
            }
            else
            {
                xDiff = 3;
            }
            TMSTextValue tmsAlias = new TMSTextValue
                {
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(25 + xDiff, 3), new Size(150, 25)),
                    ReadOnly = true,
                    InfoLine = item.Description
                };

            box.AddControl(tmsAlias);

            this.Binder.Add(tmsAlias, new EnhQueryItemValuePropertyBindingConfig(string.Format("ItemsDict[{0}]", alias), BindingMode.OneWay));
            // Focusing the read-only alias field makes its item the selected one. An alias missing
            // from ItemsDict is logged and ignored instead of throwing.
            tmsAlias.GotFocus += (o, e) =>
                {
                    TMSEnhQueryViewModel vm = (TMSEnhQueryViewModel)DataContext;
                    ObservableDictionary<string, EnhQueryItem> itemsDict = vm.ItemsDict;

                    if (!itemsDict.ContainsKey(alias))
                    {
                        if (Logger.IsWarnEnabled()) Logger.Warn("Expected EnhQueryItem '{0}' not found", alias);
                        return;
                    }

                    EnhQueryItem enhItem = itemsDict[alias];
                    vm.SelectedItem = enhItem.Alias;
                };

            TMSComboBox cmbComparer = new TMSComboBox
                {
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(180 + xDiff, 3), new Size(50, 25))
                };

            box.AddControl(cmbComparer);

            this.Binder.Add(cmbComparer, new RangeValuesPropertyBindingConfig("ComparersList"));
            this.Binder.Add(cmbComparer, new SelectedItemPropertyBindingConfig(string.Format("FiltersDict[{0}].Comparer", alias)));
            this.Binder.Add(cmbComparer, new TooltipPropertyBindingConfig(string.Format("FiltersDict[{0}].ComparerTooltip", alias)));

            TMSComboBox cmbNullHandling = new TMSComboBox
                {
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(235 + xDiff, 3), new Size(35, 25))
                };

            box.AddControl(cmbNullHandling);

            this.Binder.Add(cmbNullHandling, new RangeValuesPropertyBindingConfig("NullHandlingList"));
            this.Binder.Add(cmbNullHandling, new SelectedItemPropertyBindingConfig(string.Format("FiltersDict[{0}].NullHandling", alias)));

            // One builder serves both value columns. CreateControl is called twice to get two
            // separate control instances of the type the builder makes for this filter.
            ControlBuilder controlBuilder = new ControlBuilder(((TMSEnhQueryViewModel)DataContext).QueryProvider, item);

            int xDiff2 = 275 + xDiff;

            BaseControl control = controlBuilder.CreateControl();
            control.Tag = "Value1Control";
            control.LayoutInfo = new AbsoluteLayoutInfo(new Point(xDiff2, 3), new Size(120, 25));

            box.AddControl(control);

            BasePropertyBindingConfig valueBinding = controlBuilder.CreateValueBinding(string.Format("FiltersDict[{0}].Value", alias));
            this.Binder.Add(control, valueBinding);

            // The first value control, and its lookup, are disabled while the values overlay for
            // this row is shown.
            BasePropertyBindingConfig eb = new NotEnabledPropertyBindingConfig(string.Format("FiltersDict[{0}].ValuesInPanelShown", alias));
            this.Binder.Add(control, eb);

            Size controlsSize = control.LayoutInfo.Size;

            // The box records the width of its first value control; FixControlsWidth later
            // compares these widths across all boxes.
            box.ComponentWidth = controlsSize.Width;

            BaseControl lookup = controlBuilder.CreateLookup();
            if (lookup != null)
            {
                lookup.Tag = "Lookup1Control";
                // The lookup sits 5 units right of the value control. With ordering on and width
                // 120 it lands at 325 + 120 + 5 = 450.
                lookup.LayoutInfo = new AbsoluteLayoutInfo(new Point(xDiff2 + controlsSize.Width + 5, 5), new Size(27, 22));

                box.AddControl(lookup);

                // The lookup shares the value control's binding and enabled state, so a value
                // picked in the lookup writes the same FiltersDict entry.
                this.Binder.Add(lookup, valueBinding);
                this.Binder.Add(lookup, eb);

                TryLinkComponentToLookup(control, lookup);
            }

            // The second value column starts 40 units after the first control. With ordering on
            // this is 325 + 120 + 40 = 485, and its lookup goes to 485 + 120 + 5 = 610.
            double xDiff3 = xDiff2 + controlsSize.Width + 40;
            double controlX2;

            BaseControl control2 = controlBuilder.CreateControl();
            control2.Tag = "Value2Control";
            control2.LayoutInfo = new AbsoluteLayoutInfo(new Point(xDiff3, 3), new Size(controlsSize.Width, 25));

            box.AddControl(control2);

            // The second value control is shown only when EnabledBetween is true.
            BasePropertyBindingConfig eb2 = new VisiblePropertyBindingConfig(string.Format("FiltersDict[{0}].EnabledBetween", alias));
            this.Binder.Add(control2, eb2);

            BasePropertyBindingConfig valueBinding2 = controlBuilder.CreateValueBinding(string.Format("FiltersDict[{0}].ValueBetween", alias));
            this.Binder.Add(control2, valueBinding2);

            BaseControl lookup2 = controlBuilder.CreateLookup();
            if (lookup2 != null)
            {
                lookup2.Tag = "Lookup2Control";
                lookup2.LayoutInfo = new AbsoluteLayoutInfo(new Point(xDiff3 + controlsSize.Width + 5, 5), new Size(27, 22));

                box.AddControl(lookup2);

                this.Binder.Add(lookup2, eb2);
                this.Binder.Add(lookup2, valueBinding2);

                TryLinkComponentToLookup(control2, lookup2);
            }

            controlX2 = xDiff3;

            // The values-list button takes the same x as the second value control and is shown
            // only when EnabledIn is true, so the two are meant to alternate in that slot.
            TMSButton btnValueHit = new TMSButton
                {
                    Tag = "Lookup1Control",
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(controlX2, 5), new Size(25, 25)),
                    Style = TMSButton.ButtonStyle.Image,
                    Image = "agenda",
                    CommandParameter = alias
                };

            box.AddControl(btnValueHit);

            BasePropertyBindingConfig eb3 = new VisiblePropertyBindingConfig(string.Format("FiltersDict[{0}].EnabledIn", alias));
            this.Binder.Add(btnValueHit, eb3);

            this.Binder.Add(btnValueHit, new CommandPropertyBindingConfig("ShowValuesIn", "CanShowValuesIn"));
        }

        /// <summary>
        /// Each runtime-value link is made only when the control subscribes and the lookup handles
        /// that request type. The shortcut step, by contrast, casts the control directly, so the
        /// control must implement ICanHandleExternalShortcuts or an InvalidCastException is thrown.
        /// </summary>
        private static void TryLinkComponentToLookup(BaseControl control, BaseControl lookup)
        {
            if (control == null)
            {
                throw new ArgumentNullException("control");
            }
            if (lookup == null)
            {
                throw new ArgumentNullException("lookup");
            }

            ICanSubscribeGetRuntimeValueRequest subr = control as ICanSubscribeGetRuntimeValueRequest;
            ICanHandleGetRuntimeValueRequest handr = lookup as ICanHandleGetRuntimeValueRequest;
            if (subr != null && handr != null)
            {
                subr.Subscribe(handr);
            }

            ICanSubscribeSetRuntimeValueRequest subs = control as ICanSubscribeSetRuntimeValueRequest;
            ICanHandleSetRuntimeValueRequest handss = lookup as ICanHandleSetRuntimeValueRequest;
            if (subs != null && handss != null)
            {
                subs.Subscribe(handss);
            }

            // The assignment needs no cast because BaseControl is declared as a provider of
            // external shortcuts; the lookup's shortcuts are added to the control's own.
            ICanProvideExternalShortcuts shortcutsProvider = lookup;
            ICanHandleExternalShortcuts shortcutsHandler = (ICanHandleExternalShortcuts)control;
            shortcutsHandler.AddExternalShortcuts(shortcutsProvider.ExternalShortcuts);
        }

        #region IEnhQueryService

        /// <summary>
        /// Adds a row for an alias that the view model already put in FiltersDict; an unknown alias
        /// is only logged. A Render must have run first, because the row goes into the existing
        /// container.
        /// </summary>
        public void Create(string alias)
        {
            if (string.IsNullOrEmpty(alias))
            {
                throw new ArgumentNullException("alias");
            }

            TMSEnhQueryViewModel vm = (TMSEnhQueryViewModel)DataContext;
            IDictionary<string, EnhQueryFilter> filtersDict = vm.FiltersDict;

            if (!filtersDict.ContainsKey(alias))
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("TMSEnhQuery.Create: item with alias '{0}' not found in FiltersDict", alias);
                return;
            }

            EnhQueryFilter item = filtersDict[alias];

            this.Create(item);
            this.FixControlsWidthAndTabIndexes();

            // Only the new box is materialized, because the boxes already on screen were sent by
            // an earlier Render or Create.
            using (this.MessageContext())
            {
                this._container.AllBoxes().SingleOrDefault(b => Equals(b.Alias, alias)).Materialize();
            }
        }

        /// <summary>
        /// Called after the view model has removed the alias from FiltersDict; if the alias is
        /// still there, a warning is logged and the box is removed anyway.
        /// </summary>
        public void Delete(string alias)
        {
            if (string.IsNullOrEmpty(alias))
            {
                throw new ArgumentNullException("alias");
            }

            TMSEnhQueryViewModel vm = (TMSEnhQueryViewModel)DataContext;
            var filtersDict = vm.FiltersDict;

            if (filtersDict.ContainsKey(alias))
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("TMSEnhQuery.Create: unexpected status => item with alias '{0}' found in FiltersDict", alias);
            }

            using (this.MessageContext())
            {
                TMSEnhQueryBox box = this._container.AllBoxes().SingleOrDefault(b => Equals(b.Alias, alias));
                box.Dispose();

                // Widths and tab indexes are recomputed for the remaining boxes before the removed
                // box is dematerialized, all inside one message context.
                this.FixControlsWidthAndTabIndexes();

                box.Dematerialize();
            }
        }

        public bool CanMoveToTop(string alias)
        {
            if (string.IsNullOrEmpty(alias))
            {
                throw new ArgumentNullException("alias");
            }

            TMSEnhQueryBox box = this._container.AllBoxes().SingleOrDefault(b => Equals(b.Alias, alias));
            // The first row, index 0, cannot move up, and an unknown alias gives false.
            return box != null && box.Index > 0;
        }

        /// <summary>
        /// Moves the filter box of the alias to the first row; the rows are laid out again and
        /// sent to the client with their new tab order.
        /// </summary>
        public void MoveToTop(string alias)
        {
            if (string.IsNullOrEmpty(alias))
            {
                throw new ArgumentNullException("alias");
            }

            TMSEnhQueryBox box = this._container.AllBoxes().SingleOrDefault(b => Equals(b.Alias, alias));
            if (box == null)
            {
                return;
            }

            // Order matters here: tab indexes are renumbered after the move, and the layout is
            // recomputed before its data is sent, so the client receives the final positions.
            using (this.MessageContext())
            {
                box.MoveToTop(this._container);
                this.FixTabIndexes();
                this._container.DoLayout();
                this.Host.CreateController(this._container).SendComputedLayoutDataUpdates();
            }
        }

        /// <summary>
        /// At most one values overlay is open at a time; it is replaced on each ShowValuesIn and
        /// cleared by CloseValuesIn or Reset.
        /// </summary>
        private IOverlayPanel _valuesInContainer;
        public void ShowValuesIn(string alias)
        {
            if (string.IsNullOrEmpty(alias))
            {
                throw new ArgumentNullException("alias");
            }

            using (this.MessageContext())
            {
                // Any open overlay is hidden first, so opening the list for another alias replaces
                // it.
                this.DestroyValuesInContainer();

                this._container.AllBoxes().SingleOrDefault(b => Equals(b.Alias, alias));

                TMSEnhQueryViewModel vm = (TMSEnhQueryViewModel)DataContext;
                EnhQueryFilter item = vm.FiltersDict[alias];

                // The overlay shares this component's binder, so its edits go to the same
                // FiltersDict entry as the row controls.
                this._valuesInContainer = new TMSEnhQueryValuesInContainer(this._container, Binder, item, alias);
                this._valuesInContainer.Show();
            }
        }

        public void CloseValuesIn()
        {
            this.DestroyValuesInContainer();
        }

        /// <summary>
        /// Has no effect when no overlay is open. The field is cleared only after Hide, so a
        /// failing Hide leaves the reference in place.
        /// </summary>
        private void DestroyValuesInContainer()
        {
            IOverlayPanel valuesInContainer = this._valuesInContainer;
            if (valuesInContainer == null)
            {
                return;
            }

            using (this.MessageContext())
            {
                valuesInContainer.Hide();
            }

            this._valuesInContainer = null;
        }

        /// <summary>
        /// Leaves the toolbar in place; only the overlay and the boxes container are torn down, and
        /// a later Render builds a new container.
        /// </summary>
        public void Reset()
        {
            this.DestroyValuesInContainer();

            TMSEnhQueryContainer container = this._container;
            if (container == null)
            {
                return;
            }

            using (this.MessageContext())
            {
                container.Dematerialize();
            }

            this._container = null;
        }

        private IMessageContextService _messageContext;

        /// <summary>
        /// Created on first request and cached, so every caller gets the same wrapper around this
        /// component.
        /// </summary>
        IMessageContextService IComplexControlService.GetMessageContextService()
        {
            IMessageContextService messageContext = this._messageContext;

            if (messageContext == null)
            {
                messageContext = new WrappedMessageContextService(this);
                this._messageContext = messageContext;
            }

            return messageContext;
        }

        /// <summary>
        /// Returns one entry per enum value. None maps to an empty string, and the other two use
        /// descriptions looked up by message code from the current session composer.
        /// </summary>
        public IDictionary<EnhQueryNullHandling, string> GetNullHandlingSymbols()
        {
            Array values = Enum.GetValues(typeof(EnhQueryNullHandling));

            IDictionary<EnhQueryNullHandling, string> res = new Dictionary<EnhQueryNullHandling, string>(values.Length);
            foreach (EnhQueryNullHandling nullHandling in values)
            {
                string symbol = SymbolizeNullHandling(nullHandling);
                res.Add(nullHandling, symbol);
            }

            return res;
        }

        private static string SymbolizeNullHandling(EnhQueryNullHandling nullHandling)
        {
            switch (nullHandling)
            {
                case EnhQueryNullHandling.None:
                    return string.Empty;
                case EnhQueryNullHandling.No:
                    return SessionMessageComposer.Current.GetDescriptionFromCode(39318L);
                case EnhQueryNullHandling.Yes:
                    return SessionMessageComposer.Current.GetDescriptionFromCode(52384L);
                default:
                    throw new ArgumentOutOfRangeException("nullHandling");
            }
        }

        /// <summary>
        /// Every enum member must have a case in SymbolizeComparer, or building this dictionary
        /// throws; a new comparer needs a new symbol there.
        /// </summary>
        public IDictionary<EnhQueryComparer, string> GetComparerSymbols()
        {
            Array values = Enum.GetValues(typeof(EnhQueryComparer));

            IDictionary<EnhQueryComparer, string> res = new Dictionary<EnhQueryComparer, string>(values.Length);
            foreach (EnhQueryComparer comparer in values)
            {
                string symbol = SymbolizeComparer(comparer);
                res.Add(comparer, symbol);
            }

            return res;
        }

        /// <summary>
        /// Between and NotBetween use "&gt;&lt;" and "!&gt;&lt;", while In and NotIn use "(...)"
        /// and "!(...)". A leading "!" marks the negated form of each operator.
        /// </summary>
        private static string SymbolizeComparer(EnhQueryComparer comparer)
        {
            switch (comparer)
            {
                case EnhQueryComparer.Equal:
                    return "=";
                case EnhQueryComparer.NotEqual:
                    return "!=";
                case EnhQueryComparer.GreaterThan:
                    return ">";
                case EnhQueryComparer.LessThan:
                    return "<";
                case EnhQueryComparer.GreaterThanOrEqual:
                    return ">=";
                case EnhQueryComparer.LessThanOrEqual:
                    return "<=";
                case EnhQueryComparer.Contains:
                    return "*";
                case EnhQueryComparer.NotContains:
                    return "!*";
                case EnhQueryComparer.StartsWith:
                    return "%*";
                case EnhQueryComparer.NotStartsWith:
                    return "!%*";
                case EnhQueryComparer.EndsWith:
                    return "*%";
                case EnhQueryComparer.NotEndsWith:
                    return "!*%";
                case EnhQueryComparer.Between:
                    return "><";
                case EnhQueryComparer.NotBetween:
                    return "!><";
                case EnhQueryComparer.In:
                    return "(...)";
                case EnhQueryComparer.NotIn:
                    return "!(...)";
                default:
                    throw new ArgumentOutOfRangeException("comparer", comparer, "unhandled value");
            }
        }

        /// <summary>
        /// Gives the form's IdVoceTS and the provider Identifier joined by an underscore. For
        /// example, "A" and "Q1" give "A_Q1". Without a form the type name is returned, so every
        /// such component shares one context name.
        /// </summary>
        public string GetContextName()
        {
            BaseForm form = TryGetForm(false);

            if (form == null)
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("Form not found!");

                Type type = typeof(TMSEnhQuery); // My type!
                return type.Name;
            }

            return string.Format("{0}_{1}", form.IdVoceTS, this.QueryProvider.Identifier);
        }

        /// <summary>
        /// The called program receives the provider id and this component's context name. The
        /// correlation id is this component's Id, and the program's response is handled by
        /// OnDataFromCalledProgramReceived.
        /// </summary>
        public void StartEditlayout(string id)
        {
            StartProgramInfo startProgramInfo = new StartProgramInfo("5021", true);
            startProgramInfo.AddParam("IdQueryProvider", id);
            startProgramInfo.AddParam("ContextName", GetContextName());
            startProgramInfo.CorrelationId = this.Id.ToString();

            ICanHandleGestioniCollegate gc = (ICanHandleGestioniCollegate)((IControllerFactory)Host).CreateController(this);
            gc.StartProgram(startProgramInfo);
        }

        #region IEnhQueryService Members


        /// <summary>
        /// Stores the provider as JSON under a new GUID item name in the fixed temporary context
        /// and returns that name. GetQueryProvider then reads the entry once and deletes it.
        /// </summary>
        string IEnhQueryService.SaveQueryProvider(IEnhQueryProvider queryProvider)
        {
            if (queryProvider == null)
            {
                throw new ArgumentNullException("queryProvider");
            }



            IFullDescriptorProvider p = LightDescriptorProvider.Instance;

            string json = Utils.ToJSON<IEnhQueryProvider>(queryProvider, true);

            IComponentSettingsItemDescriptor descriptor =
                new ComponentSettingsItemDescriptor()
                {
                    ComponentName = TempStoreDataSearch.ComponentName,
                    ContextName = TempStoreDataSearch.ContextName,
                    ItemName = Guid.NewGuid().ToString(),
                    SerializedData = json
                };

            p.PublishComponentSettings(descriptor, false);

            if (Logger.IsInfoEnabled()) Logger.Info("Serialized 'QueryProvider' settings published: '{0}'", descriptor);

            return descriptor.ItemName;
        }

        internal readonly static IComponentSettingsSearchDescriptor TempStoreDataSearch;

        /// <summary>
        /// Each stored id can be read only once, because the entry is deleted after it is
        /// deserialized. A second call with the same id throws ArgumentException, as does an empty
        /// id.
        /// </summary>
        internal static IEnhQueryProvider GetQueryProvider(string id)
        {
            if (string.IsNullOrEmpty(id))
            {
                throw new ArgumentException("QueryProvider");
            }

            IFullDescriptorProvider p = LightDescriptorProvider.Instance;
            IComponentSettingsItemDescriptor descriptor =
                p.GetComponentSettings(TempStoreDataSearch, id);

            if (descriptor == null)
            {
                const string errMsg = "Expected IComponentSettingsItem '{0}' not found";

                string error = string.Format(errMsg, id);
                if (Logger.IsErrorEnabled()) Logger.Error(error);

                throw new ArgumentException(error);
            }

            // The JSON is read back as the concrete EnhQueryProvider type and returned as the
            // interface.
            IEnhQueryProvider queryProvider = Utils.FromJSON<EnhQueryProvider>(descriptor.SerializedData);

            p.DeleteComponentSettings(descriptor);

            if (Logger.IsInfoEnabled()) Logger.Info("Serialized 'EnhQueryProvider' settings deleted: '{0}'", descriptor);

            return queryProvider;
        }

        /// <summary>
        /// Returns true in both branches. The selected layout changes only when the response
        /// carries a layout id addressed to this component.
        /// </summary>
        public override bool OnDataFromCalledProgramReceived(ProgramInfoResponse response)
        {
            string layoutId;
            if (!SolraDex.AlyCE.UI.Common.Helpers.UI.TryGetDataFromResponse(this, response, out layoutId))
            {
                return true;
            }

            TMSEnhQueryViewModel dataContext = (TMSEnhQueryViewModel)DataContext;
            dataContext.InternalSetSelectedLayout(layoutId, true);

            return true;
        }

        #endregion

        protected override bool SkipPropertyChangedActivatedIsFalse
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Unsubscribes before disposing so the view model's teardown does not call back into this
        /// component. DataContext stays null until Init runs again.
        /// </summary>
        public override void Deactivate()
        {
            INotifyPropertyChanged dataContext = DataContext;

            if (dataContext != null)
            {
                dataContext.PropertyChanged -= OnDataContextPropertyChanged;
            }

            IDisposable disposableDataContext = dataContext as IDisposable;
            if (disposableDataContext != null)
            {
                disposableDataContext.Dispose();
            }

            this.DataContext = null;

            base.Deactivate();
        }

        /// <summary>
        /// The binder is disposed after the base cleanup, and the bindings on the three dependency
        /// properties are cleared so sources no longer hold this component.
        /// </summary>
        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();

            if (this.Binder != null)
            {
                this.Binder.Dispose();
            }

            this.Binder = null;

            BindingOperations.ClearBinding(this, QueryProviderProperty);

            BindingOperations.ClearBinding(this, SearchFilterProperty);

            BindingOperations.ClearBinding(this, SortOrdersProperty);
        }

        #endregion
    }
}
