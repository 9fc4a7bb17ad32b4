/*
 * Builds a resizable form for editing a query's grid layout. Setup creates the view model, reads
 * optional caller arguments into it, lays out a title panel, button footer, search panel and grid,
 * then binds every control to view-model properties and commands. The `CurrentGridLayout` property
 * lets the view model read the grid's current layout or push a new one into it. Order matters in
 * Setup: descriptions are cached before any caption is read, and caller arguments are applied
 * before `vm.Initialize`. Grid bindings are also added before `_grid.Initialize`, and the column
 * lookups that follow come after it.
 */
using System.ComponentModel;
using System.Windows;
using System.Windows.Data;

using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Controllers.Grid;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.Viewmodels;
using static SolraDex.AlyCE.Services.FrameworkServices;
using SolraDex.AlyCE.Common.DynQuery;
using SolraDex.AlyCE.Common.DynamicQuery;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.Common.DynovaHelp;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.UI.Common.Binders.Configs.BaseDecorators;
using SolraDex.AlyCE.UI.Common.Services.Bliss;

namespace SolraDex.AlyCE.UI.Components
{
    public class EnhQueryEditLayoutForm : BaseForm, IGridLayoutService
    {
        /// <summary>
        /// Created in Setup; until then `CurrentGridLayout` reads as null.
        /// </summary>
        TMSGrid _grid;

        protected override string ComponentName
        {
            get { return "SolraDex.AlyCE.UI.Components"; }
        }

        protected override string FormName
        {
            get
            {
                return "SolraDex.AlyCE.UI.Components.EnhQueryEditLayoutForm";
            }
        }

        /// <summary>
        /// Reading returns the grid's `Struttura`, or null before Setup has built the grid.
        /// </summary>
        public GridLayout CurrentGridLayout
        {
            get { return null == _grid ? null : _grid.Struttura; }
            // A null value is ignored, so the grid keeps its layout. Otherwise the layout is
            // stored on the grid, and a controller is created for the grid through `Host` and
            // asked to send the layout.
            set
            {
                if (null != value)
                {
                   
                    _grid.Struttura = value;
                    var gridController = (IGridController)((IControllerFactory)Host).CreateController(_grid);
                    gridController.SendLayout();
                    
                    
                }
            }
        }

        /// <summary>
        /// Called to build the form; it fills `Binder`, `DataContext` and `_grid`, which
        /// `CurrentGridLayout` then relies on.
        /// </summary>
        public override void Setup()
        {
            // Preloads message descriptions in one call; the list includes every code this method
            // later passes to `GetDescriptionFromCode`.
            long?[] codes = new long?[] { 80217, 65182, 64980, 50262, 50265, 65176, 24687, 10826, 65179, 10653, 6770  };
            MessageComposer.CacheDescriptionsFromCodes(codes);
            var vm = new EnhQueryEditLayoutViewModel(this);
        
             
            Binder = new ModelBinder(vm);
            DataContext = vm;
                         
            // Arguments are applied only when there is caller info with a non-empty correlation
            // id; otherwise the view model keeps its defaults. An unknown key is logged as a
            // warning and skipped rather than failing Setup.
            if( CallerInfo != null && !string.IsNullOrEmpty(CallerInfo.CorrelationId) )
            {
                foreach( var arg in CallerInfo.Args )
                {
                    switch( arg.Key )
                    {
                        
                        case "IdQueryProvider":
                            
                            vm.QueryProvider = TMSEnhQuery.GetQueryProvider(arg.Value);
                            break;
                        case "ContextName":
                           
                            vm.ContextName =arg.Value;
                            break;
                        default:
                            Logger.Warn("Optional Args non gestito {0}", arg.Key);
                            break;
                    }
                }
            }
            // Runs after the arguments loop so initialization sees any `QueryProvider` and
            // `ContextName` set from them.
            vm.Initialize();

         
            Caption = MessageComposer.GetDescriptionFromCode(80217);
            // Gives an initial size of 600 by 500; `Resizable` lets the user change it.
            LayoutInfo = new AbsoluteLayoutInfo(new Size(600, 500));
            LayoutManager = new DockLayoutManager();
            Resizable = true;

            // Docked with a default `DockLayoutInfo`, unlike the panels, which give an explicit
            // dock style.
            _grid = new TMSGrid("grid", true)
            {
                LayoutInfo = new DockLayoutInfo(),
            };

            AddControl(_grid);

            // Docked to the top, 60 high. The two rows start at y 5 and y 32, and with height 25
            // the lower one ends at 57, inside the panel.
            var titlePanel = new TMSFrame(false)
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Top, 60),
                LayoutManager = new AbsoluteLayoutManager()
            };
            
            
            AddControl(titlePanel);

            var currentLayoutLabel = new TMSLabel()
            {
                Caption = MessageComposer.GetDescriptionFromCode(65182),
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 7), new Size(150, 25))
            };
            // Shown but disabled, and bound one-way below, so it only displays the current layout
            // name. It spans x 160 to 585 within the 600-wide form and is anchored left and right
            // so it stretches when the form is resized.
            var currentLayoutText = new TMSTextValue()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(160, 5), new Size(425, 25)) { Anchor = Anchor.Left | Anchor.Right },
                Enabled = false,
            };
            var layoutToSaveLabel = new TMSLabel()
            {
                Caption = MessageComposer.GetDescriptionFromCode(64980),
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 35), new Size(150, 25))
            };
            // Editable and bound two-way by default to `NameLayoutToSave`. It uses the same
            // anchoring as the read-only box above.
            var layoutToSaveText = new TMSTextValue()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(160, 32), new Size(425, 25)) { Anchor = Anchor.Left | Anchor.Right },
            };

            titlePanel.AddControls
            (
                currentLayoutLabel,
                layoutToSaveLabel,
                currentLayoutText,
                layoutToSaveText
            );

            // Footer docked to the bottom, 155 high; the close button at y 125 with height 25 ends
            // at 150, within that height.
            var footerPanel = new TMSFrame(false)
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Bottom, 155),
                LayoutManager = new AbsoluteLayoutManager()
            };

            AddControl(footerPanel);

            // The five buttons are stacked 30 apart from y 5, each 25 high, leaving a 5-pixel gap
            // between them.
            var saveButton = new TMSButton()
            {
                Caption = MessageComposer.GetDescriptionFromCode(50262),
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 5), new Size(100, 25))
            };
            var saveAsButton = new TMSButton()
            {
                Caption = MessageComposer.GetDescriptionFromCode(50265),
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 35), new Size(100, 25))
            };
            var saveAsGroupButton = new TMSButton()
            {
                Caption = MessageComposer.GetDescriptionFromCode(65176),
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 65), new Size(100, 25))
            };
            var deleteButton = new TMSButton()
            {
                Caption = MessageComposer.GetDescriptionFromCode(24687),
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 95), new Size(100, 25))
            };
            var closeButton = new TMSButton()
            {
                Caption = MessageComposer.GetDescriptionFromCode(10826),
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 125), new Size(100, 25))
            };

            footerPanel.AddControls
            (
                saveButton,
                saveAsButton,
                saveAsGroupButton,
                deleteButton,
                closeButton
            );


            // Uses its own dock manager: the label takes a 130-wide strip on the left, and the
            // text box fills the rest.
            var descriptionsPanel = new TMSFrame(false)
            {

                LayoutInfo = new DockLayoutInfo(DockStyle.Fill, 35),
                LayoutManager = new DockLayoutManager()
                
            };

            AddControl(descriptionsPanel);

            var findLabel = new TMSLabel()
            {
                Caption = MessageComposer.GetDescriptionFromCode(65179),
                LayoutInfo = new DockLayoutInfo(DockStyle.Left, 130) { Margin = new Thickness(5, 10, 5, 5) }
            };
            var findText = new TMSTextValue()
            {
                LayoutInfo = new DockLayoutInfo() { Margin = new Thickness(5, 5, 5, 5) }
            };

            descriptionsPanel.AddControls
            (
                    findLabel,
                    findText
            );


            // Adds one context-menu item to the save-as-group button for each available group.
            // Each item carries its group id as the command parameter and is bound to the same
            // `SaveAsGroup` command, so the chosen item tells the command which group to use.
            var groups = ((IDescriptorProvider)LightDescriptorProvider.Instance).GetAvailablesGroupsCodes();
            foreach (var group in groups)
            {

                var miMenuItem = new TMSContextMenuItem
                {
                    Caption = group.Description,
                    CommandParameter = group.Id
                   
                };

                saveAsGroupButton.ContextMenu.AddMenuItem(miMenuItem);
                Binder.Add(miMenuItem, new CommandPropertyBindingConfig("SaveAsGroup", "CanSaveAsGroup"));

            }
    


            // Names here are view-model property and command paths; each command binding pairs an
            // action with the property that enables it. `Close` has no enabling property.
            Binder.Add(currentLayoutText, new ValuePropertyBindingConfig("CurrentLayoutName", BindingMode.OneWay));
            Binder.Add(layoutToSaveText, new ValuePropertyBindingConfig("NameLayoutToSave"));
            Binder.Add(findText, new ValuePropertyBindingConfig("FindInDescriptions"));

            Binder.Add(saveButton, new CommandPropertyBindingConfig("Save", "CanSave"));
            Binder.Add(saveAsButton, new CommandPropertyBindingConfig("SaveAs", "CanSaveAs"));
            Binder.Add(saveAsGroupButton, new CommandPropertyBindingConfig("SaveAsGroup", "CanSaveAsGroup"));
            Binder.Add(deleteButton, new CommandPropertyBindingConfig("Delete", "CanDelete"));
            Binder.Add(closeButton, new CommandPropertyBindingConfig("Close"));


            // The grid gets four bindings: its data, the focused row, cell edits, and a command
            // that resets filters.
            Binder.Add(_grid, new GridDataPropertyBindingConfig("Data"));
            Binder.Add(_grid, new GridRowFocusedPropertyBindingConfig("RowSelected"));
            Binder.Add(_grid, new GridlCellEditPropertyBindingConfig("CellEdited"));
            Binder.Add(_grid, new GridFilterResetCommandPropertyBindingConfig("RemoveFilters"));

            // Called after all grid bindings are added; the column lookups below follow it.
            _grid.Initialize();

            // These two columns are made read-only, so cell edits can come only from the remaining
            // columns.
            var EnhQEditLayoutNotGenCO_Descrizione = _grid.Columns.GetColumnByFieldName("EnhQEditLayoutNotGenCO_Descrizione");
            EnhQEditLayoutNotGenCO_Descrizione.Editable = false;

            var EnhQEditLayoutNotGenCO_Tipologia = _grid.Columns.GetColumnByFieldName("EnhQEditLayoutNotGenCO_Tipologia");
            EnhQEditLayoutNotGenCO_Tipologia.Editable = false;
            
            
        }

      
    }
}
