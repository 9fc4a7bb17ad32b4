/*
 * Builds a viewer window whose data controls are bound, through a ModelBinder, to a single
 * MetadataViewerNextViewModel that is also the form's DataContext. Text fields are read-only and
 * combo boxes are disabled. Setup picks one of two layouts. When the caller passes an entity name,
 * only the detail area is shown. Otherwise a tree on the left sits beside that detail area. The
 * detail area stacks a group/component header, a biz and root-entity summary, and tabs for
 * properties and for internal and external relations, using binding paths that ToPropertyPath
 * extracts from lambdas.
 */
namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewerNext
{
    using System;
    using System.Linq;
    using System.Linq.Expressions;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Data;
    using SolraDex.AlyCE.Common.Messages;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.UI.Common.Binders;
    using SolraDex.AlyCE.UI.Common.Binders.Configs;
    using SolraDex.AlyCE.UI.Common.Components;
    using SolraDex.AlyCE.UI.Common.Components.Controls;
    using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
    using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
    using SolraDex.AlyCE.UI.Common.Helpers;
    using SolraDex.AlyCE.UI.Common.Layouts;
    using SolraDex.AlyCE.UI.Common.Messages;
    using SolraDex.AlyCE.UI.Common.Models;

    /// <summary>
    /// The form hands itself to its view model twice: to the constructor in Setup and to Initialize
    /// in Activate. Every binding is registered on the Binder created in Setup, so the layout
    /// helpers below only work after that point.
    /// </summary>
    public class MetadataViewerNextForm : BaseForm, IMetadataViewerService
    {
        /// <summary>
        /// Starting size of the window, 1024 by 768, written into the layout info in Setup.
        /// Resizable is switched on right after, so the user can change it later.
        /// </summary>
        internal static readonly Size DefaultSize = new Size(1024, 768);

        public MetadataViewerNextForm()
        {
            // The form is shown without a toolbar.
            this.ToolbarEnabled = false;
        }

        /// <summary>
        /// Nome del pacchetto dalla quale e' esposto il programma. (ad esempio SELFSERVICE)
        /// </summary>
        protected override string ComponentName
        {
            get
            {
                return "SolraDex.AlyCE.UI.Common.Forms";
            }
        }

        /// <summary>
        /// Nome del programma (ad esempio 1234. Nome programma)
        /// </summary>
        protected override string FormName
        {
            get
            {
                return "SolraDex.AlyCE.UI.Common.Forms.MetadataViewerNextForm";
            }
        }

        /// <summary>
        /// Set only in Setup, from the caller's "entityName" argument. It stays null when the form
        /// is opened with no caller arguments, and that selects the full layout with the tree.
        /// </summary>
        public string EntityName { get; private set; }

        private bool IsInGestioneCollegata
        {
            get
            {
                // True only for a non-null, non-empty EntityName. This single flag chooses both
                // the caption suffix and which of the two layouts Setup builds.
                return !string.IsNullOrEmpty(this.EntityName);
            }
        }

        #region I/O

        /// <summary>
        /// Steps run in a fixed order: read the caller arguments, set the window properties, create
        /// the view model and Binder, then build the controls. The layout helpers all call
        /// this.Binder.Add, so they would fail if they ran before the Binder assignment.
        /// </summary>
        public override void Setup()
        {
            // Both checks are needed because a form opened without caller information, or with an
            // empty argument set, must fall through to the full layout with EntityName left null.
            if (this.CallerInfo != null && this.CallerInfo.Args.Count > 0)
            {
                this.EntityName = this.CallerInfo.Args["entityName"];
            }

            this.LayoutManager = new DockLayoutManager();
            ((ILayoutInfoSet)this.LayoutInfo).Size = DefaultSize;
            this.Resizable = true;
            // The suffix is added only in single-entity mode. For an entity named Order, the
            // caption ends in " - Entità: Order"; with no entity the placeholder is replaced by an
            // empty string.
            this.Caption = string.Format(
                "Alyante Domain Model Viewer NEXT{0}",
                this.IsInGestioneCollegata 
                    ? " - Entità: " + this.EntityName
                    : string.Empty);

            // One view model instance is shared by the Binder and by DataContext. Activate later
            // reads it back from DataContext, so both must refer to this same object.
            var viewModel = new MetadataViewerNextViewModel(this);
            this.Binder = new ModelBinder(viewModel);
            this.DataContext = viewModel;

            // Full mode: a vertical splitter with 200 as its split size. The left side holds the
            // navigation tree and the right side holds the detail area.
            if (!this.IsInGestioneCollegata)
            {
                var panelFrame = new TMSSplitterContainer(Orientation.Vertical, 200)
                    {
                        LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
                    };

                this.AddControl(panelFrame);

                // Each side of the splitter gets its own dock layout, so the controls added later
                // can use Fill and Top docking inside it.
                var panelLeftTop = panelFrame.ContainerLeftTop;
                panelLeftTop.LayoutInfo = new DockLayoutInfo();
                panelLeftTop.LayoutManager = new DockLayoutManager();

                var panelRightBottom = panelFrame.ContainerRightBottom;
                panelRightBottom.LayoutInfo = new DockLayoutInfo();
                panelFrame.ContainerRightBottom.LayoutManager = new DockLayoutManager();

                // The left panel is built first, then the right. Both bind to the same view model,
                // so the tree's focused-row binding and the detail bindings share one data source.
                this.HandleLeftPanel(panelLeftTop);
                this.HandleRightPanel(panelRightBottom);
            }
            else
            {
                // Single-entity mode skips the tree and the splitter. A borderless frame filling
                // the window hosts the same detail area that full mode puts on the right.
                var frame = new TMSFrame()
                    {
                        HasBorder = false,
                        LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                        LayoutManager = new DockLayoutManager()
                    };

                this.AddControl(frame);

                this.HandleRightPanel(frame);
            }
        }
        #endregion

        #region Events

        /// <summary>
        /// The base activation runs first, then the view model is initialized with this form.
        /// </summary>
        public override void Activate()
        {
            base.Activate();

            // Relies on Setup having set DataContext to the view model. If it has not, the cast
            // yields null and the following call throws a NullReferenceException.
            var viewModel = (MetadataViewerNextViewModel)this.DataContext;
            viewModel.Initialize(this);
        }
        #endregion

        #region Helpers

        /// <summary>
        /// Builds the tree grid shown only in full mode. Its data and its focused row are both
        /// bound to view-model properties.
        /// </summary>
        private void HandleLeftPanel(BaseContainerControl panel)
        {
            var grid = new TMSGrid("Dettaglio gruppo di componenti", false)
                {
                    LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                    GridType = TMSGrid.GridTypes.Tree
                };

            // The column header text is fetched from the message composer by code 21091.
            // "Descrizione" is the column's key.
            grid.Columns.Add(new BaseColumn(((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21091L), "Descrizione", TMSGrid.ColumnType.Text, false, null));
            
            panel.AddControl(grid);

            // ToProperty(...).Name turns the lambda into the plain property names TreeData and
            // TreeRowFocused. Unlike most bindings in this form, the focused-row binding is given
            // no BindingMode.
            this.Binder.Add(grid, new GridDataPropertyBindingConfig(ToProperty(o => o.TreeData).Name));
            this.Binder.Add(grid, new GridRowFocusedPropertyBindingConfig(ToProperty(o => o.TreeRowFocused).Name));
        }

        /// <summary>
        /// The 80-high top strip is added before the fill-docked splitter, so the header sits above
        /// the biz/entity area in both layouts.
        /// </summary>
        private void HandleRightPanel(BaseContainerControl panel)
        {
            this.HandleComponentGroupPanel(panel);
            this.HandleBizEntityPanel(panel);
        }

        /// <summary>
        /// Builds two bordered boxes side by side in a grid layout: cell (0,0) for the selected
        /// group and cell (1,0) for the selected component. Each box shows a name, a customization
        /// level and a description, all bound one-way.
        /// </summary>
        private void HandleComponentGroupPanel(BaseContainerControl panel)
            {
            // A fixed height of 80 is reserved at the top of the panel. The GridLayoutManager
            // places the two boxes in the cells given by their GridLayoutInfo.
            var frame = new TMSFrame
                {
                    HasBorder = false,
                    LayoutInfo = new DockLayoutInfo(DockStyle.Top, (double)80.0),
                    LayoutManager = new GridLayoutManager()
                };
            panel.AddControl(frame);
            
            TMSFrame frameComponentGroup = new TMSFrame
                {
                    HasBorder = true,
                    Caption = "Dettaglio gruppo",
                    LayoutInfo = new GridLayoutInfo(0, 0),
                };

            frame.AddControl(frameComponentGroup);

            // Positions here are set by hand rather than through AddRow. The first four x offsets,
            // 10, 100, 280 and 370, are the same ones AddRow computes for a 90-wide label and a
            // 165-wide control.
            TMSLabel labelComponentGroupName = new TMSLabel
                {
                    Caption = "Nome",
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(10, 15), new Size(90, 20))
                };

            TMSTextValue textComponentGroupName = new TMSTextValue
                {
                    ReadOnly = true,
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(100, 15), new Size(165, 20))
                };

            // ToPropertyPath yields "GroupSelected.GroupName", a dotted path into the view model.
            // The one-way mode means the field only displays the selection.
            this.Binder.Add(textComponentGroupName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.GroupSelected.GroupName), BindingMode.OneWay));

            TMSLabel labelComponentGroupCustomizationLV = new TMSLabel
                {
                    Caption = "Liv. Customizzaz.",
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(280, 15), new Size(90, 20))
                };

            // The level field is only 30 wide, so the next label starts at 370 + 30 + 15 = 415.
            // Its control starts 90 further on, at 505.
            TMSTextValue textComponentGroupCustomizationLV = new TMSTextValue
                {
                    ReadOnly = true,
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(370, 15), new Size(30, 20))
                };

            this.Binder.Add(textComponentGroupCustomizationLV, new ValuePropertyBindingConfig(ToPropertyPath(o => o.GroupSelected.CustomizationLevel), BindingMode.OneWay));

            TMSLabel labelComponentGroupDescription = new TMSLabel
                {
                    Caption = "Descrizione",
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(415, 15), new Size(90, 20))
                };

            TMSTextValue textComponentGroupDescription = new TMSTextValue
            {
                ReadOnly = true,
                LayoutInfo = new AbsoluteLayoutInfo(new Point(505, 15), new Size(300, 20))
            };

            this.Binder.Add(textComponentGroupDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.GroupSelected.Description), BindingMode.OneWay));

            // The six controls are added to the group box only after all their bindings are
            // registered.
            frameComponentGroup.AddControls(
                labelComponentGroupName,
                textComponentGroupName,
                labelComponentGroupCustomizationLV,
                textComponentGroupCustomizationLV,
                labelComponentGroupDescription,
                textComponentGroupDescription);

            // Same field layout as the group box, but bound to ComponentSelected instead of
            // GroupSelected.
            TMSFrame frameComponent = new TMSFrame
            {
                HasBorder = true,
                Caption = "Dettaglio componente",
                LayoutInfo = new GridLayoutInfo(1, 0),
            };

            frame.AddControl(frameComponent);

            TMSLabel labelComponentName = new TMSLabel
            {
                Caption = "Nome",
                LayoutInfo = new AbsoluteLayoutInfo(new Point(10, 15), new Size(90, 20))
            };

            TMSTextValue textComponentName = new TMSTextValue
            {
                ReadOnly = true,
                LayoutInfo = new AbsoluteLayoutInfo(new Point(100, 15), new Size(165, 20))
            };

            this.Binder.Add(textComponentName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.ComponentSelected.ComponentName), BindingMode.OneWay));

            TMSLabel labelComponentCustomizationLV = new TMSLabel
            {
                Caption = "Liv. Customizzaz.",
                LayoutInfo = new AbsoluteLayoutInfo(new Point(280, 15), new Size(90, 20))
            };

            TMSTextValue textComponentCustomizationLV = new TMSTextValue
            {
                ReadOnly = true,
                LayoutInfo = new AbsoluteLayoutInfo(new Point(370, 15), new Size(30, 20))
            };

            this.Binder.Add(textComponentCustomizationLV, new ValuePropertyBindingConfig(ToPropertyPath(o => o.ComponentSelected.CustomizationLevel), BindingMode.OneWay));

            TMSLabel labelComponentDescription = new TMSLabel
            {
                Caption = "Descrizione",
                LayoutInfo = new AbsoluteLayoutInfo(new Point(415, 15), new Size(90, 20))
            };

            TMSTextValue textComponentDescription = new TMSTextValue
            {
                ReadOnly = true,
                LayoutInfo = new AbsoluteLayoutInfo(new Point(505, 15), new Size(300, 20))
            };

            this.Binder.Add(textComponentDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.ComponentSelected.Description), BindingMode.OneWay));

            frameComponent.AddControls(
                labelComponentName,
                textComponentName,
                labelComponentCustomizationLV,
                textComponentCustomizationLV,
                labelComponentDescription,
                textComponentDescription);
            }
            
        /// <summary>
        /// Splits the remaining space horizontally at 225. The upper part holds the biz summary
        /// above the root-entity summary, and the lower part holds the property and relation tabs.
        /// </summary>
        private void HandleBizEntityPanel(BaseContainerControl panelFrame)
        {
            var panel = new TMSSplitterContainer(Orientation.Horizontal, 225) 
                {
                    LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
                };
            
            panelFrame.AddControl(panel);

            var panelLeftTop = panel.ContainerLeftTop;
            panelLeftTop.LayoutInfo = new DockLayoutInfo(DockStyle.Fill);
            panelLeftTop.LayoutManager = new DockLayoutManager();

            // The biz box is docked Top with a height of 40. The entity box added after it is
            // docked Fill and takes what remains of the upper pane.
            var bizBox = new TMSFrame
                {
                    HasBorder = true, 
                    Caption = "Dati generali Biz",
                    LayoutInfo = new DockLayoutInfo(DockStyle.Top, 40)
                };

            panelLeftTop.AddControl(bizBox);

            this.HandleBizPanel(bizBox);

            var entityBox = new TMSFrame
                {
                    HasBorder = true,
                    Caption = "Dati generali Entità Root",
                    LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
                };

            panelLeftTop.AddControl(entityBox);

            this.HandleEntityPanel(entityBox);

            var panelRightBottom = panel.ContainerRightBottom;
            panelRightBottom.LayoutInfo = new DockLayoutInfo(DockStyle.Fill);
            // The dock layout is set through the splitter's ContainerRightBottom, which is the
            // same object as panelRightBottom.
            panel.ContainerRightBottom.LayoutManager = new DockLayoutManager();

            this.HandlePropertyRelationEntityPanel(panelRightBottom);
        }

        /// <summary>
        /// Lays out a single row of three caption/control pairs bound to BizSelected.Descriptor.
        /// AddRow places them at x = 10, 280 and 550, each label followed by its control 90 to the
        /// right.
        /// </summary>
        private void HandleBizPanel(BaseContainerControl panel)
        {
            var textName = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(textName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.BizSelected.Descriptor.BizName), BindingMode.OneWay));

            var textClassName = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(textClassName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.BizSelected.Descriptor.BaseClassName), BindingMode.OneWay));

            // The combo is disabled, so it only displays a value. Its items come from
            // EmbeddedBizTypesList, and its selected item follows
            // BizSelected.Descriptor.EmbeddedBizType.
            var comboBizTypes = new TMSComboBox { Enabled = false };
            this.Binder.Add(comboBizTypes, new RangeValuesPropertyBindingConfig(ToProperty(o => o.EmbeddedBizTypesList).Name, BindingMode.OneWay));
            this.Binder.Add(comboBizTypes, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.BizSelected.Descriptor.EmbeddedBizType), BindingMode.OneWay, true));

            // Row 1 with a row height of 25 puts the controls at y = 15, 20 high.
            this.AddRow(
                panel as BaseContainerControl,
                1,
                90d, 
                165d,
                25,
                "Nome Biz",
                textName,
                "Nome Classe Base",
                textClassName,
                "BizType",
                comboBizTypes);
        }

        /// <summary>
        /// The general details take rows 1 to 3. The deserialization-level grid is then placed
        /// absolutely beneath them in the same box.
        /// </summary>
        private void HandleEntityPanel(BaseContainerControl panel)
        {
            this.HandleEntityGeneralDetails(panel);
            this.HandleEntityDLevelData(panel);
        }

        /// <summary>
        /// Fills three AddRow rows at row height 25, giving y = 15, 40 and 65. Every field reads
        /// from EntitySelected, except the extended-attributes reference.
        /// </summary>
        private void HandleEntityGeneralDetails(BaseContainerControl panel)
        {
            var textEntityName = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(textEntityName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.EntityName), BindingMode.OneWay));

            var comboEmbeddedEntityType = new TMSComboBox { Enabled = false };
            this.Binder.Add(comboEmbeddedEntityType, new RangeValuesPropertyBindingConfig(ToProperty(o => o.EmbeddedEntityTypesList).Name, BindingMode.OneWay));
            this.Binder.Add(comboEmbeddedEntityType, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.EmbeddedEntityType), BindingMode.OneWay, true));
            
            this.AddRow(
                panel,
                1,
                90d,
                165d,
                25,
                "Nome entità root",
                textEntityName,
                "Tipo entità",
                comboEmbeddedEntityType);

            var comboHierarchyTypes = new TMSComboBox { Enabled = false };
            this.Binder.Add(comboHierarchyTypes, new RangeValuesPropertyBindingConfig(ToProperty(o => o.HierarchyTypesList).Name, BindingMode.OneWay));
            this.Binder.Add(comboHierarchyTypes, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.HierarchyType), BindingMode.OneWay, true));

            var textEntityParent = new TMSTextValue { ReadOnly = true };
            // The "parent entity" field shows the base class name taken from
            // EntitySelected.TypeInfoDescriptor.
            this.Binder.Add(textEntityParent, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.TypeInfoDescriptor.BaseClassName), BindingMode.OneWay));
            
            var entityReferenceTextValue = new TMSTextValue { ReadOnly = true };
            // This path points at a top-level view-model property, not one under EntitySelected.
            this.Binder.Add(entityReferenceTextValue, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitaRiferimentoAttributiEstesi), BindingMode.OneWay));

            this.AddRow(
                panel,
                2,
                90d,
                165d,
                25,
                "Tipo ereditarietà",
                comboHierarchyTypes,
                "Entità padre",
                textEntityParent,
                "Entità riferimento attributi estesi",
                entityReferenceTextValue);

            var textEntityDescription = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(textEntityDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptions.Description), BindingMode.OneWay));

            var textEntityShortDescription = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(textEntityShortDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptions.ShortDescription), BindingMode.OneWay));
            
            var textEntityInfoLine = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(textEntityInfoLine, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptions.InfoLine), BindingMode.OneWay));

            // Row 3 sits at 15 + 25 × 2 = 65. Its controls end at 85, just above the grid that
            // HandleEntityDLevelData places at y = 90.
            this.AddRow(
                panel,
                3,
                90d,
                165d,
                25,
                "Descrizione",
                textEntityDescription,
                "Descrizione breve",
                textEntityShortDescription,
                "Info line",
                textEntityInfoLine);
        }

        /// <summary>
        /// The grid is 525 wide and holds two 260-wide text columns. It is placed absolutely at
        /// (10, 90), below the three detail rows.
        /// </summary>
        private void HandleEntityDLevelData(BaseContainerControl panel)
        {
            var grid = new TMSGrid("Dettaglio Deserialization Levels", false)
                {
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(10, 90), new Size(525, 80))
                };

            var column = new BaseColumn("Deserialization Name", "EntityDNameCol", TMSGrid.ColumnType.Text, false, null)
                {
                    Width = 260
                };

            grid.Columns.Add(column);

            column = new BaseColumn("Deserialization Level", "EntityDLevelCol", TMSGrid.ColumnType.Text, false, null)
                {
                    Width = 260
                };

            grid.Columns.Add(column);

            panel.AddControl(grid);

            // The grid's rows come one-way from GridDLevelData. Nothing here binds a focused row
            // for this grid.
            this.Binder.Add(grid, new GridDataPropertyBindingConfig(ToPropertyPath(o => o.GridDLevelData), BindingMode.OneWay));
        }

        /// <summary>
        /// Places caption/control pairs left to right on one row and positions each control.
        /// Strings in pairControl are the captions and BaseBoundedControl items are the controls.
        /// The two lists are paired by their order in the arguments, and any other object is
        /// ignored.
        /// </summary>
        private void AddRow(BaseContainerControl parent, int rowIndex, double labelWidth = 90, double controlWidth = 165, int rowHeight = 25, params object[] pairControl)
        {
            // A null or empty argument list adds nothing and raises no error.
            if (pairControl == null || !pairControl.Any())
            {
                return;
            }

            // Rows start at y = 15 and step by rowHeight. With rowHeight 28, row 8 sits at 15 + 28
            // × 7 = 211. Row 1 gives 15 under either branch.
            int topPosY = rowIndex == 1
                ? 15
                : 15 + (rowHeight * (rowIndex - 1));

            const int LeftMargin = 10;
            double leftPosX = LeftMargin;

            // Filtering by type means the captions and controls need not alternate strictly, but
            // their relative order decides the pairing.
            var captions = pairControl.Where(p => p is string).Cast<string>().ToList();
            var controls = pairControl.Where(c => c is BaseBoundedControl).Cast<BaseBoundedControl>().ToList();

            int numPairControls = captions.Count;
            // A caption without a control, or a control that is not a BaseBoundedControl, makes
            // the counts differ and throws before any control is added.
            if (numPairControls != controls.Count)
            {
                throw new InvalidOperationException("EXPECTED same number of captions and BaseBoudedControls");
            }

            for (int i = 0; i < numPairControls; i++)
            {
                var caption = captions[i];

                var label = new TMSLabel
                    {
                        LayoutInfo = new AbsoluteLayoutInfo(new Point(leftPosX, topPosY), new Size(labelWidth, rowHeight - 5)),
                        Caption = caption
                    };

                var control = controls[i];
                // Each control starts right after its label and has the same height, rowHeight -
                // 5. With rowHeight 25 both are 20 high.
                control.LayoutInfo = new AbsoluteLayoutInfo(new Point(leftPosX + labelWidth, topPosY), new Size(controlWidth, rowHeight - 5));

                parent.AddControls(label, control);

                // Moves to the next pair with a 15-unit gap. With widths 90 and 165, labels fall
                // at 10, 280 and 550, and controls at 100, 370 and 640.
                leftPosX = leftPosX + labelWidth + controlWidth + 15;
            }
        }

        /// <summary>
        /// Creates three tabs: entity properties, internal relations and external relations. The
        /// two relation tabs are built by the same method, and the RelationType argument decides
        /// which view-model properties they bind to.
        /// </summary>
        private void HandlePropertyRelationEntityPanel(BaseContainerControl panel)
        {
            var tabPanel = new TMSTabContainer
                {
                    LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                    LayoutManager = new DockLayoutManager()
                };
            panel.AddControl(tabPanel);

            var rootItem = new TMSTabItem("Proprietà")
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                LayoutManager = new DockLayoutManager()
            };
            tabPanel.AddControl(rootItem);
            this.HandlePropertiesPanel(rootItem);

            var internalRelationsItem = new TMSTabItem("Relazioni interne")
                {
                    LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                    LayoutManager = new DockLayoutManager()
                };
            tabPanel.AddControl(internalRelationsItem);
            this.HandleRelationPanel(internalRelationsItem, RelationType.Internal);

            var externalRelationsItem = new TMSTabItem("Relazioni esterne")
                {
                    LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                    LayoutManager = new DockLayoutManager()
                };
            tabPanel.AddControl(externalRelationsItem);
            this.HandleRelationPanel(externalRelationsItem, RelationType.External);
        }

        /// <summary>
        /// Builds one banded grid describing every property of the selected entity. Its columns are
        /// grouped into general data, domain data and DB mapping bands, and the grid data is bound
        /// one-way to PropertyData.
        /// </summary>
        private void HandlePropertiesPanel(TMSTabItem item)
        {
            var grid = new TMSGrid("Proprietà entità", false)
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                PanelBands = true
            };

            // The image column is added before any band is created and has no Band set. Its
            // ImageList maps the cell value "0" to the information image.
            var column = new BaseColumn(string.Empty, "PropertyImageCol", TMSGrid.ColumnType.Image, false, null)
            {
                Width = 30, 
                ImageList = new System.Collections.Generic.Dictionary<string, string> { { "0", GridImage.Informazioni } }
            };
            grid.Columns.Add(column);

            // The first band is created with Position.Left. The two bands added later use
            // Position.None.
            var dataBand = new Components.Controls.Grid.Bands.BaseBand("GeneralDataBand", "Dati Generali", TMSGrid.Position.Left, TMSGrid.TextAlign.Center);
            grid.Bands.Add(dataBand);

            column = new BaseColumn("Nome", "PropertyNameCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = dataBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Descrizione", "PropertyDescriptionCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = dataBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Descrizione breve", "PropertyShortDescriptionCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = dataBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Info Line", "PropertyInfoLineCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = dataBand
            };
            grid.Columns.Add(column);
            
            // Check-type columns in every band are given a width of 25, narrower than the text
            // columns.
            column = new BaseColumn("Proprietà descrittiva?", "PropertyIsDescriptionCol", TMSGrid.ColumnType.Check, false, null)
            {
                Width = 25,
                Band = dataBand
            };
            grid.Columns.Add(column);

            var domainBand = new Components.Controls.Grid.Bands.BaseBand("DomainDataBand", "Dati di Dominio", TMSGrid.Position.None, TMSGrid.TextAlign.Center);
            grid.Bands.Add(domainBand);
            
            column = new BaseColumn("E' chiave?", "PropertyIsKeyCol", TMSGrid.ColumnType.Check, false, null)
            {
                Width = 25,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("E' obbligatoria?", "PropertyMandatoryCol", TMSGrid.ColumnType.Check, false, null)
            {
                Width = 25,
                Band = domainBand
            };
            grid.Columns.Add(column);
            
            column = new BaseColumn("Tipo dato AlyCE", "PropertyGETypeCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Tipo dato CLR", "PropertySysTypeNameCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Lunghezza massima", "PropertyMaxLengthCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 30,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Valore minimo", "PropertyMinValueCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 30,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Valore massimo", "PropertyMaxValueCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 30,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Scale", "PropertyScaleCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 30,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Comparabile con zero?", "PropertyCompareZeroCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = domainBand
            };
            grid.Columns.Add(column);
            
            column = new BaseColumn("Tipo di stringa?", "PropertyStringCaseTypeCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Caratteri ammessi", "PropertyAllowedCharsCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Nome del range", "PropertyRangeNameCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Auto completamento", "PropertyIsAutoFillCol", TMSGrid.ColumnType.Check, false, null)
            {
                Width = 25,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Tipo troncamento", "PropertyAutoTrimModeCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Valore di default", "PropertyDefValueCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = domainBand
            };
            grid.Columns.Add(column);
            
            column = new BaseColumn("Visibilità Setter", "PropertySetModifierCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Visibilità Getter", "PropertyGetModifierCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = domainBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Posizione su entità", "PropertyOrderCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 30,
                Band = domainBand
            };
            grid.Columns.Add(column);

            var dbMappingBand = new Components.Controls.Grid.Bands.BaseBand("DbMappingBand", "DB Mapping", TMSGrid.Position.None, TMSGrid.TextAlign.Center);
            grid.Bands.Add(dbMappingBand);
            
            column = new BaseColumn("Nome tabella", "PropertyTableNameCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = dbMappingBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Nome campo", "PropertyFieldNameCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = dbMappingBand
            };
            grid.Columns.Add(column);
            
            column = new BaseColumn("Chiave primaria?", "PropertyIsDbKeyCol", TMSGrid.ColumnType.Check, false, null)
            {
                Width = 25,
                Band = dbMappingBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Nullable?", "PropertyAllowDbNNullCol", TMSGrid.ColumnType.Check, false, null)
            {
                Width = 25,
                Band = dbMappingBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Tipo dato DB", "PropertyDbTypeNameCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = dbMappingBand
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Field Store Type", "PropertyFieldStoreTypeCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 60,
                Band = dbMappingBand
            };
            grid.Columns.Add(column);

            item.AddControl(grid);

            // The grid is added to its tab before its data binding is registered.
            this.Binder.Add(grid, new GridDataPropertyBindingConfig(ToPropertyPath(o => o.PropertyData), BindingMode.OneWay));
        }

        /// <summary>
        /// Builds one relation tab. The left side is a 200-wide list of navigation properties. The
        /// right side is a "Dati generali" box with eight AddRow rows for the focused relation,
        /// plus a grid of the paired properties. Every binding picks its External or Internal path
        /// from relType, so the two tabs have separate controls over different view-model
        /// properties.
        /// </summary>
        private void HandleRelationPanel(TMSTabItem item, RelationType relType)
        {
            if (item == null)
            {
                // A null tab fails fast, before any control is built or any binding registered.
                throw new ArgumentNullException("item");
            }

            var grid = new TMSGrid("relations")
                {
                    LayoutInfo = new DockLayoutInfo(DockStyle.Left, 200)
                };

            item.AddControl(grid);

            // Image column for the list. The cell value "0" shows the linked-management image, and
            // the image click is handled through the command binding below.
            var column = new BaseColumn(string.Empty, "ExternalPrincipalNavigationImageCol", TMSGrid.ColumnType.Image, false, null)
            {
                Width = 30, 
                ImageList = new System.Collections.Generic.Dictionary<string, string> { { "0", GridImage.GestioneCollegata } }
            };
            grid.Columns.Add(column);

            column = new BaseColumn("Nome Navigation Property", "ExternalPrincipalNavigationPropertyCol", TMSGrid.ColumnType.Text, false, null)
            {
                Width = 170
            };
            grid.Columns.Add(column);

            // The list's rows, its focused row and the image-click command all switch on relType.
            // The command is referenced by the names "ClickExternalRelation" or
            // "ClickInternalRelation".
            this.Binder.Add(grid, new GridDataPropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelations) : ToPropertyPath(o => o.InternalRelations), BindingMode.OneWay));
            this.Binder.Add(grid, new GridRowFocusedPropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationSelected) : ToPropertyPath(o => o.InternalRelationSelected)));

            this.Binder.Add(grid, new GridImageCommandPropertyBindingConfig(relType == RelationType.External ? "ClickExternalRelation" : "ClickInternalRelation"));
            
            var relationBox = new TMSFrame
                {
                    HasBorder = true, 
                    Caption = "Dati generali",
                    LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
                };

            item.AddControl(relationBox);

            // These widths apply to every row of the box. The second pair's label lands at 10 +
            // 120 + 170 + 15 = 315 and its control at 435.
            double labelWidth = 120;
            double controlWidth = 170;

            var textRelationName = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(textRelationName, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.RelationName) : ToPropertyPath(o => o.InternalRelationEntitySelected.RelationName), BindingMode.OneWay));

            var dependentEntityName = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(dependentEntityName, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.DependentEntityDescriptor.EntityName) : ToPropertyPath(o => o.InternalRelationEntitySelected.DependentEntityDescriptor.EntityName), BindingMode.OneWay));

            // Row height 28 leaves controls 23 high. Row 1 is at y = 15, row 2 at 43, and so on by
            // steps of 28.
            this.AddRow(
                relationBox,
                1,
                labelWidth,
                controlWidth,
                28,
                "Nome relazione",
                textRelationName,
                "Entità dipendente",
                dependentEntityName);

            var description = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(description, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.Descriptions.Description) : ToPropertyPath(o => o.InternalRelationEntitySelected.Descriptions.Description), BindingMode.OneWay));

            var shortDescription = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(shortDescription, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.Descriptions.ShortDescription) : ToPropertyPath(o => o.InternalRelationEntitySelected.Descriptions.ShortDescription), BindingMode.OneWay));

            this.AddRow(
                relationBox,
                2,
                labelWidth,
                controlWidth,
                28,
                "Descrizione",
                description,
                "Descrizione breve",
                shortDescription);

            var infoLine = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(infoLine, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.Descriptions.InfoLine) : ToPropertyPath(o => o.InternalRelationEntitySelected.Descriptions.InfoLine), BindingMode.OneWay));
            
            var isFreeExtension = new TMSCheckBox { ReadOnly = true };
            this.Binder.Add(isFreeExtension, new CheckedPropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.IsFreeExtension) : ToPropertyPath(o => o.InternalRelationEntitySelected.IsFreeExtension), BindingMode.OneWay));

            this.AddRow(
                relationBox,
                3,
                labelWidth,
                controlWidth,
                28,
                "Info line",
                infoLine,
                "Estensione libera?",
                isFreeExtension);

            var principalMultiplicity = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(principalMultiplicity, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.PrincipalMultiplicity) : ToPropertyPath(o => o.InternalRelationEntitySelected.PrincipalMultiplicity), BindingMode.OneWay));

            var dependentMultiplicity = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(dependentMultiplicity, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.DependentMultiplicity) : ToPropertyPath(o => o.InternalRelationEntitySelected.DependentMultiplicity), BindingMode.OneWay));

            this.AddRow(
                relationBox,
                4,
                labelWidth,
                controlWidth,
                28,
                "Molteplicità entità dipendente",
                principalMultiplicity,
                "Multiplicita entità dipendente",
                dependentMultiplicity);

            var bizHandler = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(bizHandler, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.ExternalBizHandlerName) : ToPropertyPath(o => o.InternalRelationEntitySelected.ExternalBizHandlerName), BindingMode.OneWay));

            var navPrincipalName = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(navPrincipalName, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.PrincipalNavigationPropertyName) : ToPropertyPath(o => o.InternalRelationEntitySelected.PrincipalNavigationPropertyName), BindingMode.OneWay));

            this.AddRow(
                relationBox,
                5,
                labelWidth,
                controlWidth,
                28,
                "Biz gestore",
                bizHandler,
                "NavigationProperty principale",
                navPrincipalName);

            // Both visibility combos draw their items from the same ModifiersList. Only their
            // selected item differs by relation type.
            var principalNavigationGetModifier = new TMSComboBox { Enabled = false };
            this.Binder.Add(principalNavigationGetModifier, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ModifiersList).Name, BindingMode.OneWay));
            this.Binder.Add(principalNavigationGetModifier, new SelectedItemPropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.PrincipalNavigationPropertyGetModifier) : ToPropertyPath(o => o.InternalRelationEntitySelected.PrincipalNavigationPropertyGetModifier), BindingMode.OneWay, true));

            var principalNavigationSetModifier = new TMSComboBox { Enabled = false };
            this.Binder.Add(principalNavigationSetModifier, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ModifiersList).Name, BindingMode.OneWay));
            this.Binder.Add(principalNavigationSetModifier, new SelectedItemPropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.PrincipalNavigationPropertySetModifier) : ToPropertyPath(o => o.InternalRelationEntitySelected.PrincipalNavigationPropertySetModifier), BindingMode.OneWay, true));

            this.AddRow(
                relationBox,
                6,
                labelWidth,
                controlWidth,
                28,
                "Visibilità Getter principale",
                principalNavigationGetModifier,
                "Visibilità Setter principale",
                principalNavigationSetModifier);

            var dLevelTextValue = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(dLevelTextValue, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.RelatedDLevel.DeserializationLevel) : ToPropertyPath(o => o.InternalRelationEntitySelected.RelatedDLevel.DeserializationLevel), BindingMode.OneWay));

            var dLevelNameTextValue = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(dLevelNameTextValue, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.RelatedDLevel.DeserializationName) : ToPropertyPath(o => o.InternalRelationEntitySelected.RelatedDLevel.DeserializationName), BindingMode.OneWay));

            this.AddRow(
                relationBox,
                7,
                labelWidth,
                controlWidth,
                28,
                "Deserialization level",
                dLevelTextValue,
                "Deserialization name",
                dLevelNameTextValue);

            var typeName = new TMSTextValue { ReadOnly = true };
            this.Binder.Add(typeName, new ValuePropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntitySelected.TypeName) : ToPropertyPath(o => o.InternalRelationEntitySelected.TypeName), BindingMode.OneWay));

            // The only row whose bound property differs in meaning by type. Internal relations
            // show ExcludeForeignKeyOnEntity, external ones show ExternalNotDBMapped, and the
            // caption passed to AddRow switches to match.
            TMSCheckBox isNotDBMapped;
            if (relType == RelationType.Internal)
            {
                isNotDBMapped = new TMSCheckBox { ReadOnly = true };
                this.Binder.Add(isNotDBMapped, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.InternalRelationEntitySelected.ExcludeForeignKeyOnEntity), BindingMode.OneWay));
            }
            else
            {
                isNotDBMapped = new TMSCheckBox { ReadOnly = true };
                this.Binder.Add(isNotDBMapped, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.ExternalRelationEntitySelected.ExternalNotDBMapped), BindingMode.OneWay));
            }

            // Row 8 sits at y = 15 + 28 × 7 = 211, and its controls end at 234.
            this.AddRow(
                relationBox,
                8,
                labelWidth,
                controlWidth,
                28,
                "Type name",
                typeName,
                relType == RelationType.External
                    ? "External non DB-Mapped?"
                    : "Escludi foreign key dall'entità?",
                isNotDBMapped);

            // Placed absolutely at y = 245, just under row 8, inside the same box. Its two
            // 300-wide columns fill its 600 width.
            var entityPropertyRelationGrid = new TMSGrid("Dettaglio proprietà relazione", false)
                {
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(10, 245), new Size(600, 185))
                };

            relationBox.AddControl(entityPropertyRelationGrid);

            column = new BaseColumn("Proprietà entità principale", "ExternalPrincipalPropertyName", TMSGrid.ColumnType.Text, false, null)
                {
                    Width = 300
                };
            entityPropertyRelationGrid.Columns.Add(column);

            column = new BaseColumn("Proprietà entità dipendente", "ExternalDepenentPropertyName", TMSGrid.ColumnType.Text, false, null)
                {
                    Width = 300
                };
            entityPropertyRelationGrid.Columns.Add(column);

            // Lists the property pairs of the focused relation, read one-way from the External or
            // Internal property-data path.
            this.Binder.Add(entityPropertyRelationGrid, new GridDataPropertyBindingConfig(relType == RelationType.External ? ToPropertyPath(o => o.ExternalRelationEntityPropertyData) : ToPropertyPath(o => o.InternalRelationEntityPropertyData), BindingMode.OneWay));
        }

        /// <summary>
        /// Turns a lambda such as o =&gt; o.BizSelected.Descriptor.BizName into the path string
        /// "BizSelected.Descriptor.BizName" that the binding configs take. It works on the
        /// expression's text rather than by walking its nodes.
        /// </summary>
        private static string ToPropertyPath(Expression<Func<MetadataViewerNextViewModel, object>> expression)
        {
            if (expression == null)
            {
                // Only a null expression throws. The message name "function" is passed as written.
                throw new ArgumentNullException("function");
            }

            // The body's text includes the lambda parameter name, for example
            // "o.GroupSelected.GroupName".
            var exp = expression.Body.ToString();
            if (string.IsNullOrEmpty(exp))
            {
                return null;
            }

            // When the member is converted to object, its text is wrapped as "Convert(...)".
            // Removing "Convert(" and every ")" leaves the bare dotted chain, e.g.
            // "Convert(o.EntitySelected.HierarchyType)" becomes "o.EntitySelected.HierarchyType".
            exp = exp.Replace("Convert(", string.Empty).Replace(")", string.Empty);

            // Drops everything up to the first dot, which removes the parameter name:
            // "o.EntitySelected.HierarchyType" becomes "EntitySelected.HierarchyType". If there is
            // no dot, IndexOf returns -1 and the whole text is returned.
            return exp.Substring(exp.IndexOf('.') + 1);
        }

        /// <summary>
        /// Delegates to ReflectionHelper. In this file it is called only with one-member lambdas,
        /// and only the resulting Name is read, as a binding key.
        /// </summary>
        private static System.Reflection.PropertyInfo ToProperty(Expression<Func<MetadataViewerNextViewModel, object>> expr)
        {
            return ReflectionHelper.PropertyInfo(expr);
        }

        /// <summary>
        /// Delegates to ReflectionHelper.MethodInfo for a lambda that calls a view-model method.
        /// </summary>
        private static System.Reflection.MethodInfo ToMethod(Expression<Action<MetadataViewerNextViewModel>> expr)
        {
            return ReflectionHelper.MethodInfo(expr);
        }
        #endregion

        /// <summary>
        /// Opens program "5045" for the given entity, passing it under the same "entityName" key
        /// that Setup reads from CallerInfo.Args.
        /// </summary>
        public void StartExternalRelation(string entityName)
        {
            // Null and empty names are both rejected with ArgumentNullException, before any
            // program start is attempted.
            if (string.IsNullOrEmpty(entityName))
            {
                throw new ArgumentNullException("entityName");
            }
            
            var startInfo = new StartProgramInfo("5045", true);
            startInfo.AddParam("entityName", entityName);

            // The response callback is an empty lambda, so whatever the started program returns is
            // ignored here.
            this.StartProgram(startInfo, new ExternalCallerInfoResponse(data => { }));
        }

        /// <summary>
        /// Chooses which set of view-model properties HandleRelationPanel binds. Every ternary in
        /// that method checks only for External, so any value other than External takes the
        /// Internal paths there.
        /// </summary>
        internal enum RelationType
        {
            Internal = 0,
            External = 1,
        }
    }
}
