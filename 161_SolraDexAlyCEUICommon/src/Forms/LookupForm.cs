/*
 * Builds a lookup window that shows query results in a grid. A pager and a search box sit above
 * the grid, and command buttons sit below it. Setup reads a lookup DTO from the form arguments,
 * creates the view model through the overridable GetViewModel, lays out the controls and binds
 * them to view-model members by name. PreOpen reads DataContext and _grid, so Setup must have run
 * before it. PreOpen appends the query's entity name to the caption, initializes the grid and,
 * when a default band can be set, saves that as the standard layout before loading a saved one.
 * CurrentGridLayout lets layout services read or replace the grid's layout.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Components.Shortcuts;
using SolraDex.AlyCE.UI.Common.Controllers.Grid;
using SolraDex.AlyCE.UI.Common.Layouts;
using System.Windows;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.UI.Common.Forms
{
    internal class LookupForm : BaseLookupForm, IGridLayoutService
    {
        /// <summary>
        /// Initial size of the form, applied as its absolute layout in Setup.
        /// </summary>
        internal static readonly Size DefaultSize = new Size(800, 450);
        
        /// <summary>
        /// Created in Setup; before that it is null and the CurrentGridLayout getter returns null.
        /// </summary>
        private BRIRENEXGrid _grid;

        protected override string ComponentName
        {
            get { return "SolraDex.AlyCE.UI.Common"; }
        }

        protected override string FormName
        {
            get { return "SolraDex.AlyCE.UI.Common.Forms.LookupForm"; }
        }

        public GridLayout CurrentGridLayout
        {
            get
            {
                return _grid == null ? null : _grid.Struttura;
            }
            set
            {
                // A null layout is ignored rather than clearing the grid. Otherwise the layout is
                // assigned and pushed through a controller created for the grid via SendLayout.
                if (value == null)
                    return;
                _grid.Struttura = value;
                ((IGridController)Host.CreateController(_grid)).SendLayout();
            }
        }


        /// <summary>
        /// Overridable factory for derived lookup forms. Setup calls it once and uses the result
        /// both as the binder's model and as DataContext.
        /// </summary>
        public virtual LookupFormViewModel GetViewModel(LookupInfoDTO dto)
        {
            return new LookupFormViewModel(this, dto);
        }


        public override void Setup()
        {
            // The lookup description arrives JSON-serialized in the form arguments. LookupName is
            // required because it also forms the grid's LayoutName, e.g. "LookupGrid_X" for a
            // lookup named X.
            var lookupInfoDTO = TryGetLookupInfoFromArgs<LookupInfoDTO>(SerializationType.Json);
            if(String.IsNullOrEmpty(lookupInfoDTO.LookupName))
                throw new ArgumentException("LookupName null");
            Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(36254L);
            LayoutInfo = new AbsoluteLayoutInfo(DefaultSize);
            LayoutManager = new DockLayoutManager();
            Resizable = true;
            var lookupViewModel = GetViewModel(lookupInfoDTO);
            Binder = new ModelBinder(lookupViewModel);
            DataContext = lookupViewModel;
            // Top strip, 35 high, holding the pager, label and search box at absolute positions.
            // The label and box are anchored right so they follow the right edge on resize.
            var filterFrame = new BRIRENEXFrame
            {
                HasBorder = false,
                LayoutInfo = new DockLayoutInfo(DockStyle.Top, 35),
                LayoutManager = new AbsoluteLayoutManager()
            };
            AddControl(filterFrame);
            var pager = new BRIRENEXGridPager
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(25, 8), new Size(100, 25)) { Anchor = Anchor.Left }
            };
            filterFrame.AddControl(pager);
            var label = new BRIRENEXLabel
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(505, 12), new Size(75, 25)) { Anchor = Anchor.Right },
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(10653L) + ':',
                Alignment = BRIRENEXLabel.LabelAlignment.Right
            };
            filterFrame.AddControl(label);
            var filter = new BRIRENEXTextValue
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(590, 5), new Size(200, 25)) { Anchor = Anchor.Right },
                IsOperation = true
            };
            filterFrame.AddControl(filter);
            var gridFrame = new BRIRENEXFrame
            {
                HasBorder = false,
                LayoutInfo = new DockLayoutInfo(),
                LayoutManager = new DockLayoutManager()
            };
            AddControl(gridFrame);
            // Grid filling the rest of its frame; the lookup name in LayoutName gives each lookup
            // a separate stored layout.
            _grid = new BRIRENEXGrid("Dati")
            {
                LayoutInfo = new DockLayoutInfo(),
                LayoutName = String.Format("LookupGrid_{0}", lookupInfoDTO.LookupName),
                IsOperation = true
            };
            gridFrame.AddControl(_grid);
            ((ICanSubscribeSetBinding)pager).Subscribe(_grid);
            // The buttons strip docks to the bottom of the grid frame, not of the form, 40 high.
            var buttonsFrame = new BRIRENEXFrame
            {
                HasBorder = false,
                LayoutInfo = new DockLayoutInfo(DockStyle.Bottom, 40),
                LayoutManager = new AbsoluteLayoutManager()
            };
            gridFrame.AddControl(buttonsFrame);
            // Inside a form container the buttons become 35-wide rounded image-only buttons and
            // move. For example, the configuration button sits at x=55 instead of 120, and the
            // export button at 750 instead of 690 with a different caption code.
            var containerexternal = IsContainedInFormContainer;
            var style = containerexternal ? BRIRENEXButton.ButtonStyle.RoundedImageOnly : BRIRENEXButton.ButtonStyle.SquaredTextAndImage;
            var filterButton = new BRIRENEXButton
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(10, 10), new Size(containerexternal ? 35 : 100, 25)) { Anchor = Anchor.Left },
                Style = style,
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode((long)MessageCodesUI.Filtri),
                Image = "filtro",
                ImageDimension = ImageDimension.Big
            };

            var configurationButton = new BRIRENEXButton
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(containerexternal ? 55 : 120, 10), new Size(containerexternal ? 35 : 125, 25)) { Anchor = Anchor.Left },
                Style = style,
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode((long)MessageCodesUI.Configurazione),
                Image = "configurazione",
                ImageDimension = ImageDimension.Big
            };

            var exportButton = new BRIRENEXButton
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(containerexternal ? 750 : 690, 10), new Size(containerexternal ? 35 : 100, 25)) { Anchor = Anchor.Right },
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(containerexternal ? (long)MessageCodesUI.Modifica : (long)MessageCodesUI.Esporta),
                Style = style,
                Image = "esporta",
                ImageDimension = ImageDimension.Big
            };
            // The create button exists only inside a form container; otherwise it stays null, and
            // the shortcut loop below skips it by its null check.
            BRIRENEXButton newObjButton = null;
            if (containerexternal)
            {
                newObjButton = new BRIRENEXButton
                {
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(containerexternal ? 700 : 580, 10), new Size(containerexternal ? 35 : 100, 25)) { Anchor = Anchor.Right },
                    Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode((long)MessageCodesUI.Nuovo),
                    Style = style,
                    Image = "aggiungi",
                    ImageDimension = ImageDimension.Big
                };
            }            
            buttonsFrame.AddControls(new BaseControl[] { filterButton, configurationButton, exportButton, newObjButton });

            // The search box binds to SearchText; the grid binds to its column mapping, data,
            // focused row, export and the column-filter and filter-reset commands.
            Binder.Add(filter, new ValuePropertyBindingConfig("SearchText"));
            Binder.Add(_grid, new GridAutoMappingColumnsPropertyBindingConfig("AutoMapping"));
            Binder.Add(_grid, new GridDataPropertyBindingConfig("Data"));
            Binder.Add(_grid, new GridRowFocusedPropertyBindingConfig("Row"));
            Binder.Add(_grid, new CommandPropertyBindingConfig("Export"));
            Binder.Add(_grid, new GridFilterPersonalizeClickCommandPropertyBindingConfig("StartLookupFilterCol"));
            Binder.Add(_grid, new GridFilterResetCommandPropertyBindingConfig("ResetLookupFilter"));
            
            // Button commands also name the member that decides whether they can run. The create
            // button binds only a command name.
            Binder.Add(filterButton, new CommandPropertyBindingConfig("StartLookupFilter", "CanStartLookupFilter"));
            Binder.Add(configurationButton, new CommandPropertyBindingConfig("StartQueryBuilder", "CanStartQueryBuilder"));
            Binder.Add(configurationButton, new VisiblePropertyBindingConfig("QueryBuilderVisible"));
            Binder.Add(exportButton, new CommandPropertyBindingConfig("Export", "CanExport"));
            if (containerexternal)
            {
                Binder.Add(newObjButton, new CommandPropertyBindingConfig("Create"));
            }
            // Each non-null button and the pager add their shortcuts to this form's shortcut
            // handling.
            foreach (var provider in new ICanProvideExternalShortcuts[] { filterButton, configurationButton, exportButton, newObjButton, pager })
            {
                if (provider != null)
                    ((ICanHandleExternalShortcuts)this).AddExternalShortcuts(provider.ExternalShortcuts);
            }
        }

        /// <summary>
        /// Overridable; the default maps the grid into multiple bands, applied in PreOpen before
        /// Initialize.
        /// </summary>
        public virtual BRIRENEXGrid.BandsAutoMapping GetBandsMapping()
        {
            return BRIRENEXGrid.BandsAutoMapping.MultiBand;
        }

        public override bool PreOpen()
        {
            if (!base.PreOpen())
                return false;
            using (MessageContext())
            {
                var queryDescriptor = ((BaseLookupFormViewModel)DataContext).CurrentQueryDescriptor;
                var queryName = queryDescriptor.Root.EntityName;
                // For example, caption C for entity Order becomes C 'Order'.
                Caption += String.Format(" '{0}'", queryName);
                _grid.PanelBands = true;
                _grid.BandsMapping = GetBandsMapping();
                // AutoLoad stays off through Initialize and SetDefaultLayout and is switched on
                // only after the standard layout is saved.
                _grid.LayoutManager.AutoLoad = false;
                _grid.Initialize();
                // With fewer than three visible columns nothing is saved and AutoLoad stays off,
                // so no stored layout is loaded.
                if (!SetDefaultLayout(queryDescriptor))
                    return true;
                _grid.LayoutSaveStandard();
                _grid.LayoutManager.AutoLoad = true;
                // A stored layout, when one can be loaded, replaces the standard layout just
                // saved.
                if (_grid.LayoutManager.CanLoad())                  
                    _grid.Struttura = _grid.LayoutManager.Load();
                return true;
            }
        }

        /// <summary>
        /// Moves two visible columns into the "DataBand" band, inserting that band at index 0 when
        /// missing. Returns false, changing nothing, when fewer than three columns are visible.
        /// </summary>
        private bool SetDefaultLayout(QueryDescriptor queryDescriptor)
        {
            var visibleColumns = _grid.Columns.Where(c => c.Visible).ToList();
            if (visibleColumns.Count < 3)
                return false;
            // Takes the first two non-hidden select elements and matches each Alias to exactly one
            // visible column by FieldName; Single throws when none or several match. For example,
            // with elements A (hidden), B, C, D this picks the columns for B and C.
            var columnsToSet = queryDescriptor.SelectList.Where(s => !s.Hidden).Take(2).Select<QueryDescriptorSelectElement,BaseColumn>(s => visibleColumns.Single(c => String.Equals(c.FieldName, s.Alias))).ToList();
            // With fewer than two non-hidden elements, the gap is filled from the first visible
            // columns; e.g. one match adds the first visible column.
            if (columnsToSet.Count < 2)
            {
                var fillMissing = visibleColumns.Take(2 - columnsToSet.Count).ToList();
                columnsToSet.AddRange(fillMissing);
            }
            var bandName = FrameworkServices.MessageComposer.GetDescriptionFromCode(19910L);
            var bands = _grid.Bands;
            // An existing band of that name is reused; only a new one gets the caption from the
            // message code.
            var band = bands.GetBandByName("DataBand");
            if (band == null)
            {
                band = new BaseBand("DataBand", bandName, BRIRENEXGrid.Position.Left, BRIRENEXGrid.TextAlign.Left);
                bands.Insert(0, band);
            }
            foreach (var baseColumn in columnsToSet)
            {
                baseColumn.Band = band;
            }
            return true;
        }
    }
}
