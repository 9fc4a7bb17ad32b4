/*
 * Builds a query-builder form. Setup reads the caller's XML lookup info, creates a
 * QueryBuilderFormViewModel as both DataContext and binder model, and lays out nested splitters
 * holding an entity tree, a property grid, a select list with reorder buttons, a logical-operator
 * toolbar and a scrollable filter container. Each of these is wired to view-model properties and
 * commands through the Binder. PostOpen then asks the view model for its initial filter items.
 * Create and Destroy add or remove one filter box per where-item key, sharing _whereContainer and
 * the key-to-box map, so Setup must have run before any box is created.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Management;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;


namespace SolraDex.AlyCE.UI.Common.Forms
{
    public class QueryBuilderForm : BaseLookupForm, IQueryBuilderService
    {
        #region Fields

        /// <summary>
        /// Maps each where-item key to the box frame Create built for it, so Destroy can find and
        /// remove that box. Keys are unique: Dictionary.Add throws if Create runs twice for the
        /// same key.
        /// </summary>
        private readonly IDictionary<int, BaseContainerControl> _boxAddedToContainer;

        /// <summary>
        /// Height of the first filter box only; every later box gets 45, as chosen in Create.
        /// </summary>
        private const int InnerPanelHeight = 55;

        /// <summary>
        /// Scrollable stacked frame that receives the filter boxes; it is assigned in
        /// HandleSelectListPanel during Setup and stays null until then.
        /// </summary>
        private TMSFrame _whereContainer;
        #endregion

        #region Protected properties

        protected override string ComponentName
        {
            get { return "SolraDex.AlyCE.UI.Common"; }
        }

        protected override string FormName
        {
            get { return "SolraDex.AlyCE.UI.Common.Forms.QueryBuilderForm"; }
        }

        #endregion

        #region Constructors

        public QueryBuilderForm()
        {
            _boxAddedToContainer = new Dictionary<int, BaseContainerControl>();
        }

        #endregion




        /// <summary>
        /// Runs after base.PostOpen, so the view model's initial filter items are added only once
        /// the layout from Setup exists and _whereContainer can receive boxes.
        /// </summary>
        public override void PostOpen()
        {
            base.PostOpen();

            var vm = (QueryBuilderFormViewModel)DataContext;
            vm.AddInitialWhereItems();
        }


        #region IQueryBuilderService

        /// <summary>
        /// Fails fast with ArgumentException when there is no caller info or the deserialized
        /// lookup info has no LookupName. The name is then used in the caption.
        /// </summary>
        public override void Setup()
        {
            if (CallerInfo == null)
                throw new ArgumentException("ExternalCallerInfo should be not null!");

            // The caller's arguments are read as XML into a QueryBuilderInfoDTO, which is handed
            // to the view model.
            var callerInfo = TryGetLookupInfoFromArgs<QueryBuilderInfoDTO>(SerializationType.Xml);
            string lookupName = callerInfo.LookupName;
            if (string.IsNullOrEmpty(lookupName))
                throw new ArgumentException("LookupName null");

            Caption = $"QueryDescriptorBuilder '{lookupName}'";

            LayoutInfo = new AbsoluteLayoutInfo(new Size(1024, 768));
            LayoutManager = new DockLayoutManager();
            Resizable = true;

            // The form passes itself to the view model, and the same instance becomes the binder
            // model and DataContext; Create and PostOpen later cast DataContext back to this type.
            var viewModel = new QueryBuilderFormViewModel(this, callerInfo);

            Binder = new ModelBinder(viewModel);
            DataContext = viewModel;

            // dichiarazione del container del box export/cancel
            var toolbarFrame = new TMSFrame(false)
                                   {
                                       LayoutInfo = new DockLayoutInfo(DockStyle.Bottom, 30.0),
                                       LayoutManager = new StackLayoutManager(Orientation.Horizontal, true)
                                   };
            // The bottom toolbar is added before the fill splitter, so the fill area takes only
            // the space left after the 30-unit bottom strip.
            AddControl(toolbarFrame);

            // dichiarazione del bottone export
            var buttonExport = new TMSButton()
                {
                    LayoutInfo = new StackLayoutInfo(80) { Margin = new Thickness(2) },
                    Caption = ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(50262)
                };
            toolbarFrame.AddControl(buttonExport);
            // Binds the button to the view model's Export command, with CanExport controlling
            // whether it can run; the Cancel button below follows the same pattern.
            Binder.Add(buttonExport, new CommandPropertyBindingConfig("Export", "CanExport"));

            // dichiarazione del bottone cancel
            var buttonCancel = new TMSButton()
                {
                    LayoutInfo = new StackLayoutInfo(80) { Margin = new Thickness(2) },
                    Caption = ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(6770)
                };
            toolbarFrame.AddControl(buttonCancel);
            Binder.Add(buttonCancel, new CommandPropertyBindingConfig("Cancel", "CanCancel"));

            // dichiarazione del SplitterContainer interno
            var innerVSplitter = new TMSSplitterContainer(Orientation.Vertical, 200)
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
            };
            AddControl(innerVSplitter);

            // The splitter's first side gets a dock layout and holds the entity tree; the second
            // side is filled by HandleRightPanel.
            var vSplitLeftTopContainer = innerVSplitter.ContainerLeftTop;
            vSplitLeftTopContainer.LayoutInfo = new DockLayoutInfo { DockStyle = DockStyle.Fill };
            vSplitLeftTopContainer.LayoutManager = new DockLayoutManager();

            HandleLeftPanel(vSplitLeftTopContainer);

            var vSplitRightBottomContainer = innerVSplitter.ContainerRightBottom;
            vSplitRightBottomContainer.LayoutInfo = new DockLayoutInfo { DockStyle = DockStyle.Fill };
            vSplitRightBottomContainer.LayoutManager = new DockLayoutManager();

            HandleRightPanel(vSplitRightBottomContainer);
        }

        



        /// <summary>
        /// Puts a tree-style grid in the panel that expands all rows whenever data is set. Its data
        /// comes from TreeData, and the focused row is written back to TreeRowFocused.
        /// </summary>
        private void HandleLeftPanel(BaseContainerControl panel)
        {
            if (panel == null)
                throw new ArgumentNullException(nameof(panel));

            var entityGrid = new TMSGrid("Entità e relazioni", false)
                                 {
                                     LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                                     GridType = TMSGrid.GridTypes.Tree,
                                     RowExpandStatus = TMSGrid.ExpandStatus.ExpandAllWhenSetData
                                 };
            entityGrid.Columns.Add(new BaseColumn("Entità/Relazioni", "Descrizione", TMSGrid.ColumnType.Text));

            panel.AddControl(entityGrid);
            // ToProperty turns the lambda into a PropertyInfo, and only its Name is used as the
            // binding path, so the path follows the view-model property rather than a typed
            // string.
            Binder.Add(entityGrid, new GridDataPropertyBindingConfig(ToProperty(o => o.TreeData).Name));
            Binder.Add(entityGrid, new GridRowFocusedPropertyBindingConfig(ToProperty(o => o.TreeRowFocused).Name));
        }

        /// <summary>
        /// Splits the right side again: the property grid goes in the first container and the
        /// select-list area in the second.
        /// </summary>
        private void HandleRightPanel(BaseContainerControl panel)
        {
            if (panel == null)
                throw new ArgumentNullException(nameof(panel));

            var innerVSplitter = new TMSSplitterContainer(Orientation.Vertical, 350)
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
            };
            panel.AddControl(innerVSplitter);

            var vSplitLeftTopContainer = innerVSplitter.ContainerLeftTop;
            vSplitLeftTopContainer.LayoutInfo = new DockLayoutInfo(DockStyle.Fill);
            vSplitLeftTopContainer.LayoutManager = new DockLayoutManager();

            HandlePropertiesPanel(vSplitLeftTopContainer);

            var vSplitRightBottomContainer = innerVSplitter.ContainerRightBottom;
            vSplitRightBottomContainer.LayoutInfo = new DockLayoutInfo(DockStyle.Fill);
            vSplitRightBottomContainer.LayoutManager = new DockLayoutManager();

            HandleSelectListPanel(vSplitRightBottomContainer);
        }

        /// <summary>
        /// Builds the grid of the focused entity's properties. Its data binding is OneWay, so grid
        /// changes are not pushed back into PropertyData.
        /// </summary>
        private void HandlePropertiesPanel(BaseContainerControl panel)
        {
            if (panel == null)
                throw new ArgumentNullException(nameof(panel));

            var propertyGrid = new TMSGrid("Proprietà entità", false)
                                   {
                                       LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
                                   };
            panel.AddControl(propertyGrid);

            // Entity and alias columns have zero width and are not visible: they carry values in
            // each row without showing them.
            var propertyEntityColumn = new BaseColumn("Entita", "EntityNameCol", TMSGrid.ColumnType.Text) { Width = 0, Visible = false };
            propertyGrid.Columns.Add(propertyEntityColumn);

            var propertyNameColumn = new BaseColumn("Nome", "PropertyNameCol", TMSGrid.ColumnType.Text) { Width = 130 };
            propertyGrid.Columns.Add(propertyNameColumn);

            var propertyDescriptionColumn = new BaseColumn("Descrizione", "PropertyDescriptionCol", TMSGrid.ColumnType.Text) { Width = 170 };
            propertyGrid.Columns.Add(propertyDescriptionColumn);

            // Image column whose ImageList maps cell value "0" to an image; a click on it runs the
            // AddPropertyImageGrid image command bound below.
            var propertyAddProperty = new BaseColumn(string.Empty, "PropertyAddCol", TMSGrid.ColumnType.Image) { Width = 30, ImageList = new Dictionary<string, string> { { "0", "arrow2_right" } } };
            propertyGrid.Columns.Add(propertyAddProperty);

            var propertyAliasColumn = new BaseColumn("Alias", "PropertyAliasCol", TMSGrid.ColumnType.Text) { Width = 0, Visible = false };
            propertyGrid.Columns.Add(propertyAliasColumn);

            Binder.Add(propertyGrid, new GridDataPropertyBindingConfig(ToProperty(o => o.PropertyData).Name, BindingMode.OneWay));
            Binder.Add(propertyGrid, new GridRowFocusedPropertyBindingConfig(ToProperty(o => o.PropertyRow).Name));
            // Besides the image command, the grid's own command runs AddPropertyToSelectList.
            Binder.Add(propertyGrid, new CommandPropertyBindingConfig("AddPropertyToSelectList"));
            Binder.Add(propertyGrid, new GridImageCommandPropertyBindingConfig("AddPropertyImageGrid"));
        }

        /// <summary>
        /// Splits the area into two containers. The first stacks a bottom toolbar, a left reorder
        /// strip and the selected-items grid filling the rest. The second holds the filter
        /// container later filled by Create.
        /// </summary>
        private void HandleSelectListPanel(BaseContainerControl parent)
        {
            if (parent == null)
                throw new ArgumentNullException("panel");

            var innerHSplitter = new TMSSplitterContainer(Orientation.Horizontal, 500)
                                     {
                                         LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
                                     };
            parent.AddControl(innerHSplitter);

            var hSplitLeftTopContainer = innerHSplitter.ContainerLeftTop;
            hSplitLeftTopContainer.LayoutManager = new DockLayoutManager();

            var toolbarFrame = new TMSFrame(false)
                                   {
                                       LayoutInfo = new DockLayoutInfo(DockStyle.Bottom, 50.0),
                                       LayoutManager = new DockLayoutManager()
                                   };
            // Docked controls are added in order bottom, left, fill, so the fill grid gets the
            // space the toolbar and navigator leave.
            hSplitLeftTopContainer.AddControl(toolbarFrame);

            HandleToolbarFrame(toolbarFrame);

            var selectNavigatorFrame = new TMSFrame(false)
                                           {
                                               LayoutInfo = new DockLayoutInfo(DockStyle.Left, 30.0) { Margin = new Thickness(2, 15, 2, 2) },
                                               LayoutManager = new StackLayoutManager(),
                                           };
            hSplitLeftTopContainer.AddControl(selectNavigatorFrame);

            HandleSelectNavigator(selectNavigatorFrame);

            var selectListFrame = new TMSFrame(true)
            {
                Caption = "Elementi selezionati",
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                LayoutManager = new DockLayoutManager()
            };
            hSplitLeftTopContainer.AddControl(selectListFrame);

            HandleSelectListGrid(selectListFrame);

            var hSplitRightBottomContainer = innerHSplitter.ContainerRightBottom;
            hSplitRightBottomContainer.LayoutManager = new DockLayoutManager();

            // Kept in a field rather than a local because Create adds filter boxes to this frame
            // after Setup has returned.
            _whereContainer = new TMSFrame(true)
            {
                Caption = "Filtri configurati",
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                LayoutManager = new StackLayoutManager(),
                IsScrollable = true
            };
            hSplitRightBottomContainer.AddControl(_whereContainer);
        }

        /// <summary>
        /// Adds two image buttons stacked vertically for moving the focused select-list row, bound
        /// to MoveUp and MoveDown with their CanMoveUp and CanMoveDown guards.
        /// </summary>
        private void HandleSelectNavigator(TMSFrame selectNavigator)
        {
            if (selectNavigator == null)
                throw new ArgumentNullException(nameof(selectNavigator));

            var moveUpButton = new TMSButton
            {
                LayoutInfo = new StackLayoutInfo(25),
                Style = TMSButton.ButtonStyle.Image,
                ImageAlignment = TMSButton.ButtonImageAlignment.Center,
                Image = "arrow2_boxup"
            };
            selectNavigator.AddControl(moveUpButton);

            var moveDownButton = new TMSButton
            {
                LayoutInfo = new StackLayoutInfo(25),
                Style = TMSButton.ButtonStyle.Image,
                ImageAlignment = TMSButton.ButtonImageAlignment.Center,
                Image = "arrow2_boxdown"
            };
            selectNavigator.AddControl(moveDownButton);

            Binder.Add(moveUpButton, new CommandPropertyBindingConfig("MoveUp", "CanMoveUp"));
            Binder.Add(moveDownButton, new CommandPropertyBindingConfig("MoveDown", "CanMoveDown"));
        }

        /// <summary>
        /// Builds the grid of selected properties. Its editable check column raises SelectCellEdit,
        /// and its image column runs RemovePropertyFromSelectList for the clicked row.
        /// </summary>
        private void HandleSelectListGrid(TMSFrame selectListContainer)
        {
            if (selectListContainer == null)
                throw new ArgumentNullException(nameof(selectListContainer));

            var selectListGrid = new TMSGrid("Proprietà selezionate", true)
                                     {
                                         LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
                                     };
            selectListContainer.AddControl(selectListGrid);

            // The check column is the only editable column here.
            var selectColumn = new BaseColumn("Visibile", "SelectCol", TMSGrid.ColumnType.Check) { Width = 60, Editable = true };
            selectListGrid.Columns.Add(selectColumn);

            var selectAliasColumn = new BaseColumn("Alias", "SelectAliasCol", TMSGrid.ColumnType.Text) { Width = 300 };
            selectListGrid.Columns.Add(selectAliasColumn);

            var selectRemoveColumn = new BaseColumn(string.Empty, "SelectRemoveCol", TMSGrid.ColumnType.Image) { Width = 30, ImageList = new Dictionary<string, string> { { "0", "cestino" } } };
            selectListGrid.Columns.Add(selectRemoveColumn);

            Binder.Add(selectListGrid, new GridDataPropertyBindingConfig(ToProperty(o => o.SelectListData).Name));
            Binder.Add(selectListGrid, new GridRowFocusedPropertyBindingConfig(ToProperty(o => o.SelectListRow).Name));
            Binder.Add(selectListGrid, new CommandPropertyBindingConfig("AddAvailableFieldToWhereItems"));
            Binder.Add(selectListGrid, new GridImageCommandPropertyBindingConfig("RemovePropertyFromSelectList"));
            Binder.Add(selectListGrid, new GridlCellEditPropertyBindingConfig("SelectCellEdit"));
        }

        /// <summary>
        /// Fills the bottom toolbar of the select area: an AND/OR radio pair docked left and an
        /// image button filling the rest that adds the focused field as a filter.
        /// </summary>
        private void HandleToolbarFrame(TMSFrame frame)
        {
            if (frame == null)
                throw new ArgumentNullException(nameof(frame));

            var logicalOperatorsContainer = new TMSRadioButtons
                                                {
                                                    LayoutInfo = new DockLayoutInfo(DockStyle.Left, 45.0),
                                                    LayoutManager = new StackLayoutManager(Orientation.Vertical)
                                                };

            frame.AddControl(logicalOperatorsContainer);

            logicalOperatorsContainer.AddControl(
                new TMSRadioButton
                    {
                        Caption = "AND",
                        LayoutInfo = new StackLayoutInfo(25) { Margin = new Thickness(2, 10, 2, 2) }
                    }
                );
            logicalOperatorsContainer.AddControl(
                new TMSRadioButton
                    {
                        Caption = "OR",
                        LayoutInfo = new StackLayoutInfo(25) { Margin = new Thickness(2, 2, 2, 2) }
                    }
                );
            // The radio group's selected item is bound to SelectedLogicalOperator, so the chosen
            // operator is held by the view model, not by the radio buttons.
            Binder.Add(logicalOperatorsContainer, new SelectedItemContainerPropertyBindingConfig("SelectedLogicalOperator"));

            var addWhereItem = new TMSButton
                                   {
                                       LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                                       Style = TMSButton.ButtonStyle.Image,
                                       ImageAlignment = TMSButton.ButtonImageAlignment.Center,
                                       Image = "down"
                                   };
            frame.AddControl(addWhereItem);
            Binder.Add(addWhereItem, new CommandPropertyBindingConfig("AddAvailableFieldToWhereItems", "CanAddAvailableFieldToWhereItems"));
        }

        #endregion IQueryBuilderService


        #region INotifyService

        /// <summary>
        /// Builds the filter box for WhereItems[key]: a captioned frame with the logical operator
        /// label, a comparer combo, a value control chosen from the node, and a remove button.
        /// Bindings use key in their paths, so key must be the same index the view model uses for
        /// WhereItems.
        /// </summary>
        public void Create(int key)
        {
            var viewModel = (QueryBuilderFormViewModel)DataContext;
            var whereItem = viewModel.WhereItems[key];
            var queryDescriptor = viewModel.CurrentQueryDescriptor;
            var propertyName = whereItem.PropertyName;
            var logicalOperator = whereItem.LogicalOperator;


            // The node is looked up in the current query descriptor by the item's property name;
            // its text becomes the box caption, and its range list and type choose the value
            // control.
            var node = queryDescriptor.GetNode(propertyName);
            // Both checks run before the box is added. For the first filter the container is
            // empty, so the box is 55 high with top margin 12; for the second and later filters it
            // is 45 high with top margin 2.
            var topMarginValue = _whereContainer.GetControls().Any() ? 2 : 12;

            var boxFrame = new TMSFrame(true)
                               {
                                   LayoutInfo = new StackLayoutInfo(_whereContainer.GetControls().Any() ? 45 : InnerPanelHeight)
                                       {
                                           Margin = new Thickness(2, topMarginValue, 2, 2)
                                       },
                                   LayoutManager = new DockLayoutManager(),
                                   Caption = node.ToString()
                               };

            _whereContainer.AddControls(boxFrame);
            // Registered under key right after being added to the container; a duplicate key
            // throws here, after the frame has already been added.
            _boxAddedToContainer.Add(key, boxFrame);

            var label = new TMSLabel
            {
                Caption = logicalOperator.ToString(),
                LayoutInfo = new DockLayoutInfo(DockStyle.Left, 35) { Margin = new Thickness(5, 20, 5, 5) }
            };

            var frame = new TMSFrame(false)
                            {
                                LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
                                                 {
                                                     Margin = new Thickness(5, 15, 5, 5)
                                                 },
                                LayoutManager = new DockLayoutManager()
                            };

            boxFrame.AddControls(label, frame);

            var comparerCombo = new TMSComboBox
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Left, 150)
            };

            // The control choice has three cases: a non-null range list gives a combo of those
            // values; otherwise a DateTime field type gives a date control; any other type gives a
            // plain text value control.
            var hasRangeValueList = node.RangeValueList != null;

            BaseControl valueControl;
            if (hasRangeValueList)
            {
                var rangeValues = new RangeValuesList(node.RangeValueList);
                valueControl = new TMSComboBox { RangeValues = rangeValues };
            }
            else if (node.FieldType == typeof(DateTime))
            {
                valueControl = new TMSDate();
            }
            else
            {
                valueControl = new TMSTextValue();
            }
            valueControl.LayoutInfo = new DockLayoutInfo(DockStyle.Fill);

            var removeButton = new TMSButton
                                   {
                                       LayoutInfo = new DockLayoutInfo(DockStyle.Right, 30),
                                       Style = TMSButton.ButtonStyle.Image,
                                       Image = "elimina",
                                       CommandParameter = key
                                   };

            frame.AddControls(comparerCombo, valueControl, removeButton);

            // The box is materialized inside a MessageContext scope, and the bindings below are
            // attached only after that step.
            using (MessageContext())
            {
                boxFrame.Materialize();
            }

            Binder.Add(comparerCombo, new RangeValuesPropertyBindingConfig("ComparersList"));
            // Path built from key: for key 3 the comparer binds to "WhereItems[3].Comparer" and
            // the value to "WhereItems[3].Value".
            Binder.Add(comparerCombo, new SelectedItemPropertyBindingConfig($"WhereItems[{key}].Comparer"));
            string valueExpr = $"WhereItems[{key}].Value";
            BaseBindingConfig config;
            // A range-list combo binds its selected item; the other controls bind a value
            // converted with the node's ActualFieldType.
            if (hasRangeValueList)
            {
                config = new SelectedItemPropertyBindingConfig(valueExpr);
            }
            else
            {
                config = new ValuePropertyBindingConfig(valueExpr, node.ActualFieldType);
            }
            Binder.Add(valueControl, config);
            Binder.Add(removeButton, new CommandPropertyBindingConfig("RemoveAvailableFieldFromWhereItems"));
        }

        /// <summary>
        /// Throws ArgumentException for a key with no box. The key is removed from the map before
        /// the box is dematerialized, so calling it again with the same key throws.
        /// </summary>
        public void Destroy(int key)
        {
            if (!_boxAddedToContainer.ContainsKey(key))
                throw new ArgumentException($"key {key} not found");

            var containerToBeRemoved = _boxAddedToContainer[key];
            _boxAddedToContainer.Remove(key);

            containerToBeRemoved.Dematerialize();
        }
        #endregion
        
        #region Helpers

        /// <summary>
        /// Reads a view-model property from a lambda through ReflectionHelper; the layout methods
        /// use its Name as a binding path.
        /// </summary>
        private static PropertyInfo ToProperty(System.Linq.Expressions.Expression<Func<QueryBuilderFormViewModel, object>> expr)
        {
            return ReflectionHelper.PropertyInfo(expr);
        }

        private static MethodInfo ToMethod(System.Linq.Expressions.Expression<Action<QueryBuilderFormViewModel>> expr)
        {
            return ReflectionHelper.MethodInfo(expr);
        }

        #endregion
    }
}
