/*
 * Builds a read-only viewer for domain-model metadata, with a tree on the left and eight detail
 * panels on the right for groups, components, business descriptors, form layouts, entities, entity
 * properties, and internal and external relations. Setup creates one MetadataViewerViewModel and
 * uses it as both the ModelBinder source and the DataContext. It then splits the form and fills
 * each pane. The visibility of each detail frame is bound to an Is…Selected flag, and its fields
 * are bound one way to paths under the matching …Selected object. Names and paths come from
 * lambdas, so renaming a view model member stops compilation.
 */
using System;
using System.Linq.Expressions;
using System.Reflection;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Forms.MetadataViewer;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;

namespace SolraDex.AlyCE.UI.Common.Forms
{

    /// <summary>
    /// Classe di visualizzazione del metadata
    /// </summary>
    public class MetadataViewerForm : BaseForm
    {

        #region Constructors

        /// <summary>
        /// Constructor della form
        /// </summary>
        public MetadataViewerForm()
        {
            // Turned off at construction, before Setup builds anything. Nothing in this form adds
            // toolbar commands, and every bound control below is read-only or disabled.
            this.ToolbarEnabled = false;
        }

        #endregion

        #region Public Properties

        /// <summary>
        /// Codice ID del componente
        /// </summary>
        protected override string ComponentName
        {
            get
            {
                // Fixed identifier returned to BaseForm. FormName below repeats this exact string
                // as its prefix, so edit both together if the value changes.
                return "SolraDex.AlyCE.UI.Common.Forms";
            }
        }

        /// <summary>
        /// Codice ID della form
        /// </summary>
        protected override string FormName
        {
            get
            {
                // The namespace-qualified class name is written as a literal rather than taken
                // from typeof. Renaming or moving the class leaves this string unchanged, so it
                // must be updated by hand.
                return "SolraDex.AlyCE.UI.Common.Forms.MetadataViewerForm";
            }
        }

        #endregion


        #region Public Methods

        /// <summary>
        /// Opera una configurazione iniziale del viewModel e della view
        /// </summary>
        public override void Setup()
        {
            // The form itself uses a dock layout, so the splitter added below, whose LayoutInfo is
            // DockStyle.Fill, takes up the form's area.
            this.LayoutManager = new DockLayoutManager();
            this.Resizable = true;
            // The caption is a literal. Unlike some row labels further down, it is not looked up
            // through the message composer.
            this.Caption = "Alyante Domain Model Viewer";

            // The view model receives a reference to this form. This one instance is handed to
            // both the binder and the DataContext on the next lines, so every binding and the WPF
            // data context read the same state.
            var viewModel = new MetadataViewerViewModel(this);

            // setto il binder e il DataContext in modo da poter "legare" View e ViewModel
            this.Binder = new ModelBinder(viewModel);
            // The DataContext and the binder share the view model. Paths built by ToPropertyPath
            // therefore start from the view model's own members, such as
            // "GroupSelected.Descriptor.GroupName", without the lambda parameter.
            this.DataContext = viewModel;

            // creo il controllo per la divisione dello schermo
            TMSSplitterContainer splitter = new TMSSplitterContainer(Orientation.Vertical, 200);
            // The splitter is vertical, and its two halves are reached as ContainerLeftTop and
            // ContainerRightBottom. It is docked to fill the form before being added to it.
            splitter.LayoutInfo = new DockLayoutInfo(DockStyle.Fill);

            // Only the splitter is added to the form directly. The tree and all detail frames are
            // added inside one of its two panes.
            this.AddControl(splitter);

            BaseContainerControl left = splitter.ContainerLeftTop;
            // The left pane gets a default dock layout info and its own dock manager, so the tree
            // that HandleLeftPanel docks with DockStyle.Fill takes the whole pane.
            left.LayoutInfo = new DockLayoutInfo();
            left.LayoutManager = new DockLayoutManager();

            // The right pane is prepared the same way. It receives all eight detail frames, each
            // of which GetMainStackPanel creates with DockStyle.Fill, so it needs a dock manager
            // too.
            BaseContainerControl right = splitter.ContainerRightBottom;
            right.LayoutInfo = new DockLayoutInfo();
            splitter.ContainerRightBottom.LayoutManager = new DockLayoutManager();

            // Must run after this.Binder is assigned above. Both panel builders call Binder.Add on
            // every control they create, so building the panels first would register bindings on
            // an unset or stale binder.
            this.HandleLeftPanel(left);
            this.HandleRightPanel(right);
        }

        #endregion


        #region Private Methods

        /// <summary>
        /// Builds the navigation tree: a TMSGrid switched to GridTypes.Tree, docked to fill the
        /// left pane, with one column. It throws ArgumentNullException for a null pane before
        /// creating anything. Two bindings connect it to the view model: TreeData supplies the
        /// rows, and TreeRowFocused receives the row the user focuses.
        /// </summary>
        private void HandleLeftPanel(BaseContainerControl left)
        {
            if (left == null)
            {
                throw new ArgumentNullException("left");
            }

            // Tree
            var tmsTreeView = new TMSGrid("Dettaglio gruppo di componenti", false) { LayoutInfo = new DockLayoutInfo(DockStyle.Fill), GridType = TMSGrid.GridTypes.Tree };
            // The column caption is fetched from the message composer by numeric code with an
            // empty argument array. The same code labels the description row of every detail
            // panel, so they all show the same text.
            tmsTreeView.Columns.Add(new BaseColumn(((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21091L, new string[0]), "Descrizione"));
            // The tree is the only control in the left pane. Nothing else is added there anywhere
            // in this form.
            left.AddControl(tmsTreeView);

            // Tree Bindings
            this.Binder.Add(tmsTreeView, new GridDataPropertyBindingConfig(ToProperty(o => o.TreeData).Name));
            // The focused tree row is passed to TreeRowFocused. No other binding in this form
            // reads that property. The detail panels depend only on the Is…Selected flags and the
            // …Selected objects, so any link between tree focus and what the right pane shows is
            // made inside the view model.
            this.Binder.Add(tmsTreeView, new GridRowFocusedPropertyBindingConfig(ToProperty(o => o.TreeRowFocused).Name));
        }

        /// <summary>
        /// Gestisce il pannello di destra presente nella view
        /// </summary>
        /// <param name="right">Pannello di destra</param>
        /// <exception cref="System.ArgumentNullException">right è nullo</exception>
        public void HandleRightPanel(BaseContainerControl right)
        {
            // Fails fast on a null pane. Otherwise every panel builder below would throw the same
            // exception with the parameter name "mainPanel" instead.
            if (right == null)
            {
                throw new ArgumentNullException("right");
            }

            // Each call below creates one fill-docked frame in right and registers its visibility
            // binding. All eight frames are children of the same pane, and the view model's
            // Is…Selected flags decide which of them are visible.
            this.HandleGroupPanel(right);

            this.HandleComponentPanel(right);

            this.HandleBizPanel(right);

            this.HandleFormLayoutPanel(right);

            // The entity panel and the entity property panel are separate frames with separate
            // flags (IsEntitySelected and IsEntityPropertySelected), even though both show data
            // about entities.
            this.HandleEntityPanel(right);
            this.HandleEntityPropertyPanel(right);

            // The internal and external relation panels share a three-part layout of general data,
            // entity data and a two-column property grid. They differ only in which descriptor
            // fields the middle section shows.
            this.HandleEntityIntenalRelationPanel(right);
            this.HandleEntityExternalRelationPanel(right);
        }

        /// <summary>
        /// Builds the group frame, whose visibility is bound to IsGroupSelected. It holds one
        /// section with two read-only text rows, both read from GroupSelected.Descriptor. Like the
        /// other panel builders, it rejects a null container with ArgumentNullException.
        /// </summary>
        private void HandleGroupPanel(BaseContainerControl mainPanel)
        {
            if (mainPanel == null)
            {
                throw new ArgumentNullException("mainPanel");
            }

            #region MainPanel
            // GetMainStackPanel only creates the frame and binds its visibility. The caller must
            // still add the frame to mainPanel, as the next line does; a frame that is not added
            // would be bound but never shown.
            TMSFrame stackPanel = GetMainStackPanel(ToProperty(o => o.IsGroupSelected));
            mainPanel.AddControl(stackPanel);
            #endregion MainPanel

            #region General data
            // The section is built with stackPanel as its first argument, and no AddControl call
            // follows for it. The rows below are added to this section, not to stackPanel. It is
            // passed where AddPairControl expects a TMSFrame.
            ViewerStackPanel groupGeneralData = new ViewerStackPanel(stackPanel, "Dati generali del gruppo di componenti");
            // Codice gruppo
            var lblGroupName = new TMSTextValue() { ReadOnly = true };
            // The label text comes from the message composer by code. The same code labels the
            // name row in the component, business, entity, property and relation panels.
            AddPairControl(groupGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(39442L, new string[0]), lblGroupName);
            // ToPropertyPath turns o => o.GroupSelected.Descriptor.GroupName into
            // "GroupSelected.Descriptor.GroupName". The binding is OneWay, so values flow from the
            // view model to the control and never back.
            Binder.Add(lblGroupName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.GroupSelected.Descriptor.GroupName), BindingMode.OneWay));
            // Descrizione gruppo
            var lblGroupDescription = new TMSTextValue() { ReadOnly = true };
            AddPairControl(groupGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21091L, new string[0]), lblGroupDescription);
            // Same pattern for the description: the label is looked up by code, and the value is
            // bound one way to a read-only text control.
            Binder.Add(lblGroupDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.GroupSelected.Descriptor.Description), BindingMode.OneWay));
            #endregion General data

        }

        /// <summary>
        /// Builds the component frame, shown according to IsComponentSelected. Its two rows mirror
        /// the group panel but read ComponentName and Description from
        /// ComponentSelected.Descriptor.
        /// </summary>
        private void HandleComponentPanel(BaseContainerControl mainPanel)
        {
            if (mainPanel == null)
            {
                throw new ArgumentNullException("mainPanel");
            }

            #region MainPanel
            TMSFrame stackPanel = GetMainStackPanel(ToProperty(o => o.IsComponentSelected));
            mainPanel.AddControl(stackPanel);
            #endregion MainPanel

            #region General data
            ViewerStackPanel entityGeneralData = new ViewerStackPanel(stackPanel, "Dati generali del componente");
            // Componente
            var lblComponentName = new TMSTextValue() { ReadOnly = true };
            // Uses the same name-row message code as the group panel, so both rows show the same
            // label text.
            AddPairControl(entityGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(39442L, new string[0]), lblComponentName);
            // The path is resolved against the view model. ComponentSelected must expose a
            // Descriptor with a ComponentName member, or the lambda would not compile.
            Binder.Add(lblComponentName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.ComponentSelected.Descriptor.ComponentName), BindingMode.OneWay));

            // Descrizione componente
            var lblComponentDescription = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21091L, new string[0]), lblComponentDescription);
            Binder.Add(lblComponentDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.ComponentSelected.Descriptor.Description), BindingMode.OneWay));
            #endregion General data

        }

        /// <summary>
        /// Builds the business descriptor frame, shown according to IsBizSelected. Its only section
        /// comes from HandleBizGeneralData, which adds to the frame rather than to mainPanel.
        /// </summary>
        private void HandleBizPanel(BaseContainerControl mainPanel)
        {
            if (mainPanel == null)
            {
                throw new ArgumentNullException("mainPanel");
            }

            #region MainPanel
            TMSFrame stackPanel = GetMainStackPanel(ToProperty(o => o.IsBizSelected));
            mainPanel.AddControl(stackPanel);
            #endregion MainPanel

            // The section is attached to stackPanel, which has already been added to mainPanel.
            // The section therefore appears inside the visible-bound frame and is hidden along
            // with it.
            this.HandleBizGeneralData(stackPanel);
        }

        /// <summary>
        /// Builds the form layout frame, shown according to IsFormLayoutSelected. It holds two
        /// sections: general data, then a scrollable XML definition.
        /// </summary>
        private void HandleFormLayoutPanel(BaseContainerControl mainPanel)
        {
            if (mainPanel == null)
            {
                throw new ArgumentNullException("mainPanel");
            }

            #region MainPanel
            TMSFrame stackPanel = GetMainStackPanel(ToProperty(o => o.IsFormLayoutSelected));
            mainPanel.AddControl(stackPanel);
            #endregion MainPanel

            // The calls run in display order. Both sections go into the same stack-laid frame, so
            // swapping these two calls swaps the sections on screen.
            this.HandleFormLayoutGeneralData(stackPanel);
            this.HandleFormLayoutXMLData(stackPanel);
        }

        /// <summary>
        /// Builds the entity frame, shown according to IsEntitySelected. It has three parts, all
        /// reading EntitySelected: general data, inheritance data, and a grid of deserialization
        /// levels.
        /// </summary>
        private void HandleEntityPanel(BaseContainerControl mainPanel)
        {
            if (mainPanel == null)
            {
                throw new ArgumentNullException("mainPanel");
            }

            #region MainPanel
            TMSFrame stackPanel = GetMainStackPanel(ToProperty(o => o.IsEntitySelected));
            mainPanel.AddControl(stackPanel);
            #endregion MainPanel

            this.HandleEntityGeneralData(stackPanel);
            this.HandleEntityInheritanceData(stackPanel);
            // The grid comes last. AddDockGrid wraps it in its own bordered frame inside the same
            // stack, so it sits below the two field sections.
            this.HandleEntityDLevelData(stackPanel);

        }

        /// <summary>
        /// Builds the entity property frame, shown according to IsEntityPropertySelected. It has
        /// four sections, all reading EntityPropertySelected.Descriptor: general, domain, other
        /// properties, and database mapping.
        /// </summary>
        private void HandleEntityPropertyPanel(BaseContainerControl mainPanel)
        {
            if (mainPanel == null)
            {
                throw new ArgumentNullException("mainPanel");
            }

            #region MainPanel
            TMSFrame stackPanel = GetMainStackPanel(ToProperty(o => o.IsEntityPropertySelected));
            mainPanel.AddControl(stackPanel);
            #endregion MainPanel

            this.HandleEntityPropertyData(stackPanel);
            this.HandleEntityPropertyDomainData(stackPanel);
            this.HandleEntityPropertyOtherData(stackPanel);
            this.HandleEntityPropertyDbData(stackPanel);

        }

        /// <summary>
        /// Builds the internal relation frame, shown according to IsEntityInternalRelationSelected.
        /// Its general and entity sections read EntityInternalRelationSelected.Descriptor, and its
        /// grid reads EntityInternalRelationSelected.GridPropertyData.
        /// </summary>
        private void HandleEntityIntenalRelationPanel(BaseContainerControl mainPanel)
        {
            if (mainPanel == null)
            {
                throw new ArgumentNullException("mainPanel");
            }

            #region MainPanel
            TMSFrame stackPanel = GetMainStackPanel(ToProperty(o => o.IsEntityInternalRelationSelected));
            mainPanel.AddControl(stackPanel);
            #endregion MainPanel

            this.HandleEntityInternalRelationData(stackPanel);
            this.HandleEntityInternalRelationEntityData(stackPanel);
            this.HandleEntityInternalRelationProperties(stackPanel);
        }

        /// <summary>
        /// Builds the external relation frame, shown according to IsEntityExternalRelationSelected.
        /// It uses the same three-part layout as the internal relation frame, with fields from
        /// EntityExternalRelationSelected.
        /// </summary>
        private void HandleEntityExternalRelationPanel(BaseContainerControl mainPanel)
        {
            if (mainPanel == null)
            {
                throw new ArgumentNullException("mainPanel");
            }

            #region MainPanel
            TMSFrame stackPanel = GetMainStackPanel(ToProperty(o => o.IsEntityExternalRelationSelected));
            mainPanel.AddControl(stackPanel);
            #endregion MainPanel

            this.HandleEntityExternalRelationData(stackPanel);
            this.HandleEntityExternalRelationEntityData(stackPanel);
            this.HandleEntityExternalRelationProperties(stackPanel);

        }

        #region BizDescriptor

        /// <summary>
        /// Adds the business descriptor's general section to the given frame. It contains four
        /// read-only text rows from BizSelected.Descriptor and one disabled combo whose items come
        /// from the view model. This method does not check mainFrame for null; that check is made
        /// in AddPairControl on the first row.
        /// </summary>
        private void HandleBizGeneralData(TMSFrame mainFrame)
        {
            #region Dati generali

            ViewerStackPanel bizGeneralData = new ViewerStackPanel(mainFrame, "Dati generali del business descriptor");
            // Businnes model name
            var lblBizModelName = new TMSTextValue() { ReadOnly = true };
            // The first row's label is looked up by code. The remaining rows in this section use
            // literal Italian captions.
            AddPairControl(bizGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(39442L, new string[0]), lblBizModelName);
            Binder.Add(lblBizModelName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.BizSelected.Descriptor.BizName), BindingMode.OneWay));

            // Component name
            var lblComponentName = new TMSTextValue() { ReadOnly = true };
            // A literal caption, so its text does not change with whatever the message composer
            // returns.
            AddPairControl(bizGeneralData, "Nome componente", lblComponentName);
            Binder.Add(lblComponentName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.BizSelected.Descriptor.ComponentName), BindingMode.OneWay));

            // Base class name
            var lblBaseClassName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(bizGeneralData, "Nome classe Base", lblBaseClassName);
            Binder.Add(lblBaseClassName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.BizSelected.Descriptor.BaseClassName), BindingMode.OneWay));

            // Entity root
            var lblEntityRoot = new TMSTextValue() { ReadOnly = true };
            AddPairControl(bizGeneralData, "Nome entità root", lblEntityRoot);
            // EntityRoot is shown through a value binding on a text control, so whatever the
            // descriptor holds is displayed as text.
            Binder.Add(lblEntityRoot, new ValuePropertyBindingConfig(ToPropertyPath(o => o.BizSelected.Descriptor.EntityRoot), BindingMode.OneWay));


            // Biz Type
            var combBizType = new TMSComboBox() { Enabled = false };
            AddPairControl(bizGeneralData, "Biz Type", combBizType);
            // The item list is bound by bare name to EmbeddedBizTypesList on the view model
            // itself, not under BizSelected. Every business descriptor shown therefore draws on
            // the same list.
            Binder.Add(combBizType, new RangeValuesPropertyBindingConfig(ToProperty(o => o.EmbeddedBizTypesList).Name, BindingMode.OneWay));
            // Selects the descriptor's EmbeddedBizType within the list bound just above. Every
            // combo here registers its list binding before its selection binding, and each passes
            // true as the third argument.
            Binder.Add(combBizType, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.BizSelected.Descriptor.EmbeddedBizType), BindingMode.OneWay, true));

            #endregion Dati generali
        }

        #endregion BizDescriptor

        #region FormLayout

        /// <summary>
        /// Adds the form layout's general section: read-only text for Id and FormName, and a
        /// disabled combo for ViewModelType whose items come from the view model's
        /// ViewModelTypesList.
        /// </summary>
        private void HandleFormLayoutGeneralData(TMSFrame mainFrame)
        {
            #region Dati generali
            ViewerStackPanel formLayoutGeneralData = new ViewerStackPanel(mainFrame, "Dati generali del layout della form");
            // ID layout
            var lblID = new TMSTextValue() { ReadOnly = true };
            AddPairControl(formLayoutGeneralData, "ID form", lblID);
            // Id is shown through a value binding on a text control, like the other scalar fields
            // in this form.
            Binder.Add(lblID, new ValuePropertyBindingConfig(ToPropertyPath(o => o.FormLayoutSelected.Descriptor.Id), BindingMode.OneWay));

            // Form name
            var lblFormName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(formLayoutGeneralData, "Nome form", lblFormName);
            Binder.Add(lblFormName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.FormLayoutSelected.Descriptor.FormName), BindingMode.OneWay));

            // ViewModel type
            var combViewModelType = new TMSComboBox() { Enabled = false };
            AddPairControl(formLayoutGeneralData, "Tipologia di ViewModel", combViewModelType);
            Binder.Add(combViewModelType, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ViewModelTypesList).Name, BindingMode.OneWay));
            // The selected item reads FormLayoutSelected.Descriptor.ViewModelType within the
            // shared ViewModelTypesList.
            Binder.Add(combViewModelType, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.FormLayoutSelected.Descriptor.ViewModelType), BindingMode.OneWay, true));

            #endregion Dati generali
        }

        /// <summary>
        /// Adds a section for the layout's XML definition. The section is created with an extra 350
        /// argument and made scrollable. It holds a single read-only text area with its own
        /// StackLayoutInfo(350) and 5/2 margins, bound one way to XmlDef.
        /// </summary>
        private void HandleFormLayoutXMLData(TMSFrame mainFrame)
        {
            #region XML

            ViewerStackPanel formLayoutXMlData = new ViewerStackPanel(mainFrame, "Definizione XML", 350);
            // Scrolling is enabled on this section as well as on the whole frame made by
            // GetMainStackPanel, so long XML can scroll within its own area.
            formLayoutXMlData.IsScrollable = true;
            var txtXmlDefinition = new TMSTextArea() { ReadOnly = true, LayoutInfo = new StackLayoutInfo(350) { Margin = new System.Windows.Thickness() { Left = 5, Top = 2, Right = 5, Bottom = 2 } } };
            // The text area is added directly rather than through AddPairControl, so it has no
            // label row and takes the section's width.
            formLayoutXMlData.AddControl(txtXmlDefinition);
            // XmlDef is displayed as-is. The control is ReadOnly and the binding is OneWay, so the
            // XML cannot be changed from here.
            Binder.Add(txtXmlDefinition, new ValuePropertyBindingConfig(ToPropertyPath(o => o.FormLayoutSelected.Descriptor.XmlDef), BindingMode.OneWay));

            #endregion XML
        }

        #endregion FormLayout

        #region EntityDescriptor

        /// <summary>
        /// Adds the entity's general section with seven rows read from EntitySelected.Descriptor:
        /// name, description, short description and info line, extended attributes type, a
        /// free-extension checkbox, and an entity type combo.
        /// </summary>
        private void HandleEntityGeneralData(TMSFrame mainFrame)
        {
            #region Dati generali
            ViewerStackPanel entityGeneralData = new ViewerStackPanel(mainFrame, "Dati generali dell'entità");
            // Nome entità
            var lblEntityName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(39442L, new string[0]), lblEntityName);
            Binder.Add(lblEntityName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptor.EntityName), BindingMode.OneWay));
            // Descrizione entità
            var lblEntityDescription = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21091L, new string[0]), lblEntityDescription);
            // Description, ShortDescription and InfoLine all come from the nested Descriptions
            // object rather than directly from the descriptor.
            Binder.Add(lblEntityDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptor.Descriptions.Description), BindingMode.OneWay));
            // Descrizione breve entità
            var lblEntityShortDescription = new TMSTextValue() { ReadOnly = true };
            // The label is looked up by code. The same code labels the short-description rows in
            // the property and relation panels.
            AddPairControl(entityGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21253L, new string[0]), lblEntityShortDescription);
            Binder.Add(lblEntityShortDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptor.Descriptions.ShortDescription), BindingMode.OneWay));
            // Info line
            var lblInfoLine = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityGeneralData, "Info line", lblInfoLine);
            // Info line rows use a literal caption in every panel of this form.
            Binder.Add(lblInfoLine, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptor.Descriptions.InfoLine), BindingMode.OneWay));


            // Extended attributes type
            var lblExtendedAttributesType = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityGeneralData, "Tipo attributi estesi", lblExtendedAttributesType);
            Binder.Add(lblExtendedAttributesType, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptor.ExtendedAttributesType), BindingMode.OneWay));
            // Free extention
            var chkIsFreeExtension = new TMSCheckBox() { ReadOnly = true };
            AddPairControl(entityGeneralData, "Estensione libera?", chkIsFreeExtension);
            // CheckedPropertyBindingConfig binds the checked state one way to IsFreeExtension, so
            // the box mirrors the flag but never sets it.
            Binder.Add(chkIsFreeExtension, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptor.IsFreeExtension), BindingMode.OneWay));
            // Entity type
            var combEntityType = new TMSComboBox() { Enabled = false };
            AddPairControl(entityGeneralData, "Tipo entità", combEntityType);
            // The list comes from EmbeddedEntityTypesList on the view model root. The selection on
            // the next line picks EmbeddedEntityType from it.
            Binder.Add(combEntityType, new RangeValuesPropertyBindingConfig(ToProperty(o => o.EmbeddedEntityTypesList).Name, BindingMode.OneWay));
            Binder.Add(combEntityType, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptor.EmbeddedEntityType), BindingMode.OneWay, true));

            #endregion Dati generali
        }

        /// <summary>
        /// Adds the inheritance section: a disabled combo for HierarchyType backed by
        /// HierarchyTypesList, and a read-only text row for BaseClassName. BaseClassName is read
        /// through the nested TypeInfoDescriptor, not the descriptor itself.
        /// </summary>
        private void HandleEntityInheritanceData(TMSFrame mainFrame)
        {
            #region Dati di ereditarietà
            ViewerStackPanel eneityInheritanceData = new ViewerStackPanel(mainFrame, "Dati di ereditarietà");
            // Hierarchy Type
            var combHierarchyType = new TMSComboBox() { Enabled = false };
            AddPairControl(eneityInheritanceData, "Tipo ereditarietà", combHierarchyType);
            Binder.Add(combHierarchyType, new RangeValuesPropertyBindingConfig(ToProperty(o => o.HierarchyTypesList).Name, BindingMode.OneWay));
            Binder.Add(combHierarchyType, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptor.HierarchyType), BindingMode.OneWay, true));
            // Base Class Name
            var lblBaseClassName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(eneityInheritanceData, "Entità padre", lblBaseClassName);
            // The path passes through TypeInfoDescriptor, so ToPropertyPath yields
            // "EntitySelected.Descriptor.TypeInfoDescriptor.BaseClassName".
            Binder.Add(lblBaseClassName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntitySelected.Descriptor.TypeInfoDescriptor.BaseClassName), BindingMode.OneWay));

            #endregion Dati di ereditarietà
        }

        /// <summary>
        /// Adds the deserialization levels grid. AddDockGrid creates a framed grid bound to
        /// EntitySelected.GridDLevelData, and two 180-wide columns are then added in order.
        /// </summary>
        private void HandleEntityDLevelData(TMSFrame mainFrame)
        {
            #region Gestione Deserialization Levels
            // The binding path is a nested path from ToPropertyPath, unlike the tree's bare name.
            // The grid data is therefore read through the currently selected entity.
            TMSGrid gridDLevel = AddDockGrid(mainFrame, "Dettaglio Deserialization Levels", ToPropertyPath(o => o.EntitySelected.GridDLevelData));
            BaseColumn colDLevelName = new BaseColumn("Deserialization Name", "deserializationLevelColName")
            {
                Width = 180
            };
            // Columns are added after AddDockGrid has already bound the data. The grid receives
            // its column definitions after its data binding is registered.
            gridDLevel.Columns.Add(colDLevelName);
            BaseColumn colDLevelDescription = new BaseColumn("Deserialization Level", "deserializationNameColName")
            {
                Width = 180
            };
            gridDLevel.Columns.Add(colDLevelDescription);

            #endregion Gestione Deserialization Levels
        }

        /// <summary>
        /// Adds the property's general section: owning entity name, property name, three
        /// description texts from Descriptions, and an IsDescription checkbox, all from
        /// EntityPropertySelected.Descriptor.
        /// </summary>
        private void HandleEntityPropertyData(TMSFrame mainFrame)
        {
           
                #region Dati generali
                ViewerStackPanel entityGeneralData = new ViewerStackPanel(mainFrame, "Dati generali");
                // Entitiy name
                var lblEntityName = new TMSTextValue() { ReadOnly = true };
                AddPairControl(entityGeneralData, "Entità padre", lblEntityName);
                // This row shows the descriptor's EntityName, the entity the property belongs to,
                // under the same literal caption used for the base class row in the inheritance
                // section.
                Binder.Add(lblEntityName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.EntityName), BindingMode.OneWay));
                // Property Name
                var lblPropertyName = new TMSTextValue() { ReadOnly = true };
                AddPairControl(entityGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(39442L, new string[0]), lblPropertyName);
                // The label comes from the name-row message code, and the value from PropertyName.
                Binder.Add(lblPropertyName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyName), BindingMode.OneWay));
                // Descrizione proprietà
                var lblPropertyDescription = new TMSTextValue() { ReadOnly = true };
                AddPairControl(entityGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21091L, new string[0]), lblPropertyDescription);
                Binder.Add(lblPropertyDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.Descriptions.Description), BindingMode.OneWay));
                // Descrizione breve proprietà
                var lblPropertyShortDescription = new TMSTextValue() { ReadOnly = true };
                AddPairControl(entityGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21253L, new string[0]), lblPropertyShortDescription);
                Binder.Add(lblPropertyShortDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.Descriptions.ShortDescription), BindingMode.OneWay));
                // Info line
                var lblInfoLine = new TMSTextValue() { ReadOnly = true };
                AddPairControl(entityGeneralData, "Info line", lblInfoLine);
                Binder.Add(lblInfoLine, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.Descriptions.InfoLine), BindingMode.OneWay));
                // IsDescription
                var chkIsDescription = new TMSCheckBox() { ReadOnly = true };
                AddPairControl(entityGeneralData, "Proprietà descrittiva?", chkIsDescription);
                // IsDescription is shown through a checked-state binding on a ReadOnly checkbox.
                Binder.Add(chkIsDescription, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.IsDescription), BindingMode.OneWay));


                #endregion Dati generali

        }

        /// <summary>
        /// Adds the domain section, reading every row from
        /// EntityPropertySelected.Descriptor.PropertyDomainInfo. It has five combos, each with its
        /// own view-model list (GETypesList, CompareToZerosList, StringCaseTypesList,
        /// AllowedCharsList, TrimTypesList), plus text rows for type name, length, min/max, scale
        /// and range name, and an auto-fill checkbox.
        /// </summary>
        private void HandleEntityPropertyDomainData(TMSFrame mainFrame)
        {
            #region Domain data
            ViewerStackPanel entityDomainData = new ViewerStackPanel(mainFrame, "Dati di Dominio");
            // GE Type
            var combGEType = new TMSComboBox() { Enabled = false };
            AddPairControl(entityDomainData, "Tipo di dato Alyce", combGEType);
            Binder.Add(combGEType, new RangeValuesPropertyBindingConfig(ToProperty(o => o.GETypesList).Name, BindingMode.OneWay));
            // GEType is selected within GETypesList. The list is bound by bare name, so it is
            // shared by all properties shown.
            Binder.Add(combGEType, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.GEType), BindingMode.OneWay, true));
            // System Type
            var lblSystemType = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityDomainData, "Tipo di dato CLR", lblSystemType);
            Binder.Add(lblSystemType, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.SystemTypeName), BindingMode.OneWay));
            // Max Length
            var lblMaxLength = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityDomainData, "Lunghezza massima", lblMaxLength);
            // MaxLength, MinValue, MaxValue and Scale are shown as text through value bindings,
            // not through numeric editors.
            Binder.Add(lblMaxLength, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.MaxLength), BindingMode.OneWay));
            // Min Value
            var lblMinValue = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityDomainData, "Valore minimo", lblMinValue);
            Binder.Add(lblMinValue, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.MinValue), BindingMode.OneWay));
            // Max Value
            var lblMaxValue = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityDomainData, "Valore massimo", lblMaxValue);
            Binder.Add(lblMaxValue, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.MaxValue), BindingMode.OneWay));
            // Scale
            var lblScale = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityDomainData, "Scale", lblScale);
            Binder.Add(lblScale, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.Scale), BindingMode.OneWay));
            // Compare To Zero
            var combCompareToZero = new TMSComboBox() { Enabled = false };
            AddPairControl(entityDomainData, "Comparabile con zero?", combCompareToZero);
            Binder.Add(combCompareToZero, new RangeValuesPropertyBindingConfig(ToProperty(o => o.CompareToZerosList).Name, BindingMode.OneWay));
            // The selection reads CompareToZero within CompareToZerosList, following the
            // list-then-selection order used for every combo.
            Binder.Add(combCompareToZero, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.CompareToZero), BindingMode.OneWay, true));

            // String case type
            var combStringTypeType = new TMSComboBox() { Enabled = false };
            AddPairControl(entityDomainData, "Tipo di stringa?", combStringTypeType);
            Binder.Add(combStringTypeType, new RangeValuesPropertyBindingConfig(ToProperty(o => o.StringCaseTypesList).Name, BindingMode.OneWay));
            Binder.Add(combStringTypeType, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.StringCaseType), BindingMode.OneWay, true));


            // Allowed Chars
            var combAllowedChars = new TMSComboBox() { Enabled = false };
            AddPairControl(entityDomainData, "Caratteri ammessi", combAllowedChars);
            Binder.Add(combAllowedChars, new RangeValuesPropertyBindingConfig(ToProperty(o => o.AllowedCharsList).Name, BindingMode.OneWay));
            // AllowedChars is shown as a combo selection, so its value is expected to be one of
            // the items in AllowedCharsList.
            Binder.Add(combAllowedChars, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.AllowedChars), BindingMode.OneWay, true));

            // Range Name
            var lblRangeName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityDomainData, "Nome del range", lblRangeName);
            Binder.Add(lblRangeName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.RangeName), BindingMode.OneWay));

            // AutoFill?
            var chkAutoFill = new TMSCheckBox() { ReadOnly = true };
            AddPairControl(entityDomainData, "Auto completamento", chkAutoFill);
            // IsAutoFill is bound to the checked state of a ReadOnly checkbox.
            Binder.Add(chkAutoFill, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.IsAutoFill), BindingMode.OneWay));

            // Truncation type
            var combTrimType = new TMSComboBox() { Enabled = false };
            AddPairControl(entityDomainData, "Tipo di troncamento", combTrimType);
            Binder.Add(combTrimType, new RangeValuesPropertyBindingConfig(ToProperty(o => o.TrimTypesList).Name, BindingMode.OneWay));
            // The combo labelled as truncation type selects AutoTrimMode within TrimTypesList.
            Binder.Add(combTrimType, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDomainInfo.AutoTrimMode), BindingMode.OneWay, true));

            #endregion Domain data
        }

        /// <summary>
        /// Adds the other-properties section: IsKey and Mandatory checkboxes, a DefaultValue text
        /// row, setter and getter visibility combos, and the property's Order, all from
        /// EntityPropertySelected.Descriptor.
        /// </summary>
        private void HandleEntityPropertyOtherData(TMSFrame mainFrame)
        {
            #region Other data
            ViewerStackPanel otherData = new ViewerStackPanel(mainFrame, "Altre proprietà");
            // Key
            var chkKey = new TMSCheckBox() { ReadOnly = true };
            AddPairControl(otherData, "E' chiave?", chkKey);
            Binder.Add(chkKey, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.IsKey), BindingMode.OneWay));
            // Mandatory
            var chkMandatory = new TMSCheckBox() { ReadOnly = true };
            AddPairControl(otherData, "Proprietà obbligatoria?", chkMandatory);
            Binder.Add(chkMandatory, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.Mandatory), BindingMode.OneWay));
            // Default value
            var lblDefaultValue = new TMSTextValue() { ReadOnly = true };
            AddPairControl(otherData, "Valore di default", lblDefaultValue);
            Binder.Add(lblDefaultValue, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.DefaultValue), BindingMode.OneWay));
            // Set modifier
            var combSetModifier = new TMSComboBox() { Enabled = false };
            AddPairControl(otherData, "Visibilità Setter", combSetModifier);
            // The setter and getter combos both bind their items to the same ModifiersList. Each
            // combo registers its own list binding, so they are filled independently.
            Binder.Add(combSetModifier, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ModifiersList).Name, BindingMode.OneWay));
            Binder.Add(combSetModifier, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.SetModifier), BindingMode.OneWay, true));
            // Get modifier
            var combGetModifier = new TMSComboBox() { Enabled = false };
            AddPairControl(otherData, "Visibilità Getter", combGetModifier);
            Binder.Add(combGetModifier, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ModifiersList).Name, BindingMode.OneWay));
            // The getter combo selects GetModifier within ModifiersList, mirroring the setter
            // combo above with SetModifier.
            Binder.Add(combGetModifier, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.GetModifier), BindingMode.OneWay, true));

            // Order
            var lblOrder = new TMSTextValue() { ReadOnly = true };
            AddPairControl(otherData, "Posizione all'interno dell'entità", lblOrder);
            // Order is shown as text from the descriptor's Order member.
            Binder.Add(lblOrder, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.Order), BindingMode.OneWay));

            #endregion Other data
        }

        /// <summary>
        /// Adds the database mapping section, reading PropertyDBMapDescriptor: table and field
        /// names, DB key and allow-null checkboxes, the DB type name, and a FieldStoreType combo
        /// backed by FieldStoreTypesList.
        /// </summary>
        private void HandleEntityPropertyDbData(TMSFrame mainFrame)
        {
            #region Db Mapping
            ViewerStackPanel entityDbMappingtData = new ViewerStackPanel(mainFrame, "DB Mapping");
            // Table name
            var lblTableName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityDbMappingtData, "Nome tabella", lblTableName);
            Binder.Add(lblTableName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDBMapDescriptor.TableName), BindingMode.OneWay));
            // Field name
            var lblFieldName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityDbMappingtData, "Nome campo", lblFieldName);
            Binder.Add(lblFieldName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDBMapDescriptor.FieldName), BindingMode.OneWay));
            // Is Key
            var chkDbKey = new TMSCheckBox() { ReadOnly = true };
            AddPairControl(entityDbMappingtData, "Chiave primaria?", chkDbKey);
            // IsDbKey comes from the DB mapping and is separate from the IsKey checkbox in the
            // other-properties section. The two checkboxes can show different states.
            Binder.Add(chkDbKey, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDBMapDescriptor.IsDbKey), BindingMode.OneWay));
            // Allow DB Null
            var chkAllowDbNull = new TMSCheckBox() { ReadOnly = true };
            AddPairControl(entityDbMappingtData, "Permette valori NULL?", chkAllowDbNull);
            Binder.Add(chkAllowDbNull, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDBMapDescriptor.AllowDBNull), BindingMode.OneWay));
            // DB Type
            var lblDbType = new TMSTextValue() { ReadOnly = true };
            AddPairControl(entityDbMappingtData, "Tipo di dato DB", lblDbType);
            Binder.Add(lblDbType, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDBMapDescriptor.DbTypeName), BindingMode.OneWay));
            // Field store type
            var combFieldStoreType = new TMSComboBox() { Enabled = false };
            AddPairControl(entityDbMappingtData, "Field store type", combFieldStoreType);
            Binder.Add(combFieldStoreType, new RangeValuesPropertyBindingConfig(ToProperty(o => o.FieldStoreTypesList).Name, BindingMode.OneWay));
            // FieldStoreType is selected within FieldStoreTypesList.
            Binder.Add(combFieldStoreType, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityPropertySelected.Descriptor.PropertyDBMapDescriptor.FieldStoreType), BindingMode.OneWay, true));
            #endregion Db Mapping
        }

        /// <summary>
        /// Adds the internal relation's general section: relation name, dependent entity name,
        /// three description texts and a free-extension checkbox, all from
        /// EntityInternalRelationSelected.Descriptor.
        /// </summary>
        private void HandleEntityInternalRelationData(TMSFrame mainFrame)
        {
            #region Dati generali
            ViewerStackPanel internalRelationGeneralData = new ViewerStackPanel(mainFrame, "Dati generali");
            // Relation Name
            var lblRelationName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(internalRelationGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(39442L, new string[0]), lblRelationName);
            Binder.Add(lblRelationName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.RelationName), BindingMode.OneWay));

            // Dependent Entity Name
            var lblDependentEntityName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(internalRelationGeneralData, "Entità dipendente", lblDependentEntityName);
            // The dependent entity's name is read through DependentEntityDescriptor.EntityName.
            // The path has four segments after the parameter.
            Binder.Add(lblDependentEntityName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.DependentEntityDescriptor.EntityName), BindingMode.OneWay));

            // Description
            var lblDescription = new TMSTextValue() { ReadOnly = true };
            AddPairControl(internalRelationGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21091L, new string[0]), lblDescription);
            Binder.Add(lblDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.Descriptions.Description), BindingMode.OneWay));

            // Short Description
            var lblShortDescription = new TMSTextValue() { ReadOnly = true };
            AddPairControl(internalRelationGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21253L, new string[0]), lblShortDescription);
            Binder.Add(lblShortDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.Descriptions.ShortDescription), BindingMode.OneWay));

            // Info line
            var lblInfoLine = new TMSTextValue() { ReadOnly = true };
            AddPairControl(internalRelationGeneralData, "Info line", lblInfoLine);
            Binder.Add(lblInfoLine, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.Descriptions.InfoLine), BindingMode.OneWay));

            // Is Free Extension
            var chkIsFreeExtension = new TMSCheckBox() { ReadOnly = true };
            AddPairControl(internalRelationGeneralData, "Estensione libera?", chkIsFreeExtension);
            // The IsFreeExtension row repeats the pattern of the entity panel's row, but reads the
            // relation descriptor.
            Binder.Add(chkIsFreeExtension, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.IsFreeExtension), BindingMode.OneWay));
            #endregion Dati generali
        }

        /// <summary>
        /// Adds the internal relation's entity section: principal and dependent multiplicities,
        /// both navigation property names, four visibility combos, and the
        /// ExcludeForeignKeyOnEntity checkbox.
        /// </summary>
        private void HandleEntityInternalRelationEntityData(TMSFrame mainFrame)
        {
            #region Entity data

            ViewerStackPanel internalRelationEntityData = new ViewerStackPanel(mainFrame, "Entità principale e dipendente");
            // Principal Entity Multiplicity
            var lblPrincipalEntityMultiplicity = new TMSTextValue() { ReadOnly = true };
            AddPairControl(internalRelationEntityData, "Multiplicita entità principale", lblPrincipalEntityMultiplicity);
            // Multiplicities are shown as text through value bindings rather than as combo
            // selections.
            Binder.Add(lblPrincipalEntityMultiplicity, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.PrincipalMultiplicity), BindingMode.OneWay));
            // Dependent Entity Multiplicity
            var lblDependentEntityMultiplicity = new TMSTextValue() { ReadOnly = true };
            AddPairControl(internalRelationEntityData, "Multiplicita entità dipendente", lblDependentEntityMultiplicity);
            Binder.Add(lblDependentEntityMultiplicity, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.DependentMultiplicity), BindingMode.OneWay));

            // Principal Entity Navigation Property Name
            var lblPrincipalEntityNavigationPropertyName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(internalRelationEntityData, "Nome NavigationProperty principale", lblPrincipalEntityNavigationPropertyName);
            Binder.Add(lblPrincipalEntityNavigationPropertyName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.PrincipalNavigationPropertyName), BindingMode.OneWay));
            // Dependent Entity Navigation Property Name
            var lblDependentEntityNavigationPropertyName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(internalRelationEntityData, "Nome NavigationProperty dipendente", lblDependentEntityNavigationPropertyName);
            Binder.Add(lblDependentEntityNavigationPropertyName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.DependentNavigationPropertyName), BindingMode.OneWay));

            // Principal Entity Navigation Property Get Modifier
            var combPrincipalEntityNavigationPropertyGetModifier = new TMSComboBox() { Enabled = false };
            AddPairControl(internalRelationEntityData, "Visibilità Getter principale", combPrincipalEntityNavigationPropertyGetModifier);
            Binder.Add(combPrincipalEntityNavigationPropertyGetModifier, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ModifiersList).Name, BindingMode.OneWay));
            // The four visibility combos below all share ModifiersList. They differ only in which
            // getter or setter modifier of the principal or dependent navigation property they
            // select.
            Binder.Add(combPrincipalEntityNavigationPropertyGetModifier, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.PrincipalNavigationPropertyGetModifier), BindingMode.OneWay, true));
            // Principal Entity Navigation Property Set Modifier
            var combPrincipalEntityNavigationPropertySetModifier = new TMSComboBox() { Enabled = false };
            AddPairControl(internalRelationEntityData, "Visibilità Setter principale", combPrincipalEntityNavigationPropertySetModifier);
            Binder.Add(combPrincipalEntityNavigationPropertySetModifier, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ModifiersList).Name, BindingMode.OneWay));
            Binder.Add(combPrincipalEntityNavigationPropertySetModifier, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.PrincipalNavigationPropertySetModifier), BindingMode.OneWay, true));


            // Dependent Entity Navigation Property Get Modifier
            var combDependentEntityNavigationPropertyGetModifier = new TMSComboBox() { Enabled = false };
            AddPairControl(internalRelationEntityData, "Visibilità Getter dipendente", combDependentEntityNavigationPropertyGetModifier);
            Binder.Add(combDependentEntityNavigationPropertyGetModifier, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ModifiersList).Name, BindingMode.OneWay));
            Binder.Add(combDependentEntityNavigationPropertyGetModifier, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.DependentNavigationPropertyGetModifier), BindingMode.OneWay, true));
            // Dependent Entity Navigation Property Set Modifier
            var combDependentEntityNavigationPropertySetModifier = new TMSComboBox() { Enabled = false };
            AddPairControl(internalRelationEntityData, "Visibilità Setter dipendente", combDependentEntityNavigationPropertySetModifier);
            Binder.Add(combDependentEntityNavigationPropertySetModifier, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ModifiersList).Name, BindingMode.OneWay));
            // The last combo selects DependentNavigationPropertySetModifier. The dependent side
            // has both getter and setter combos here, unlike the external relation section.
            Binder.Add(combDependentEntityNavigationPropertySetModifier, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.DependentNavigationPropertySetModifier), BindingMode.OneWay, true));

            // ExcludeForeignKeyOnEntity
            var chkExcludeForeignKeyOnEntity = new TMSCheckBox() { ReadOnly = true };
            AddPairControl(internalRelationEntityData, "Escludi foreign key dall'entità?", chkExcludeForeignKeyOnEntity);
            // ExcludeForeignKeyOnEntity is shown on a ReadOnly checkbox.
            Binder.Add(chkExcludeForeignKeyOnEntity, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntityInternalRelationSelected.Descriptor.ExcludeForeignKeyOnEntity), BindingMode.OneWay));

            #endregion Entity data
        }

        /// <summary>
        /// Adds the two-column property grid for internal relations. It is bound to
        /// EntityInternalRelationSelected.GridPropertyData, with principal and dependent property
        /// columns of width 180.
        /// </summary>
        private void HandleEntityInternalRelationProperties(TMSFrame mainFrame)
        {
            #region Gestione proprietà relazione

            // GridPropertyData is read from the relation wrapper itself, not from its Descriptor.
            TMSGrid gridProperty = AddDockGrid(mainFrame, "Dettaglio proprietà relazione", ToPropertyPath(o => o.EntityInternalRelationSelected.GridPropertyData));
            BaseColumn colPrincipalProperties = new BaseColumn("Proprietà entità principale", "principalPropertyColName")
            {
                Width = 180
            };
            gridProperty.Columns.Add(colPrincipalProperties);
            BaseColumn colDependentProperties = new BaseColumn("Proprietà entità dipendente", "dependentPropertyColName")
            {
                Width = 180
            };
            gridProperty.Columns.Add(colDependentProperties);

            #endregion Gestione proprietà relazione
        }

        /// <summary>
        /// Adds the external relation's general section. It has the same six rows as the internal
        /// relation version, bound under EntityExternalRelationSelected.Descriptor.
        /// </summary>
        private void HandleEntityExternalRelationData(TMSFrame mainFrame)
        {
            #region Dati generali
            ViewerStackPanel externalRelationGeneralData = new ViewerStackPanel(mainFrame, "Dati generali");
            // Relation Name
            var lblRelationName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(39442L, new string[0]), lblRelationName);
            Binder.Add(lblRelationName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.RelationName), BindingMode.OneWay));

            // Dependent Entity Name
            var lblDependentEntityName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationGeneralData, "Entità dipendente", lblDependentEntityName);
            // The dependent entity name is read through DependentEntityDescriptor.EntityName, as
            // in the internal relation section.
            Binder.Add(lblDependentEntityName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.DependentEntityDescriptor.EntityName), BindingMode.OneWay));

            // Description
            var lblDescription = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21091L, new string[0]), lblDescription);
            Binder.Add(lblDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.Descriptions.Description), BindingMode.OneWay));

            // Short Description
            var lblShortDescription = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationGeneralData, ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(21253L, new string[0]), lblShortDescription);
            Binder.Add(lblShortDescription, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.Descriptions.ShortDescription), BindingMode.OneWay));

            // Info line
            var lblInfoLine = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationGeneralData, "Info line", lblInfoLine);
            Binder.Add(lblInfoLine, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.Descriptions.InfoLine), BindingMode.OneWay));

            // Is Free Extension
            var chkIsFreeExtension = new TMSCheckBox() { ReadOnly = true };
            AddPairControl(externalRelationGeneralData, "Estensione libera?", chkIsFreeExtension);
            Binder.Add(chkIsFreeExtension, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.IsFreeExtension), BindingMode.OneWay));

            #endregion Dati generali
        }

        /// <summary>
        /// Adds the external relation's entity section: multiplicities, ExternalBizHandlerName, the
        /// principal navigation property name and its getter/setter combos, the related
        /// deserialization level and name, TypeName, and an ExternalNotDBMapped checkbox. The
        /// dependent navigation property is not shown here.
        /// </summary>
        private void HandleEntityExternalRelationEntityData(TMSFrame mainFrame)
        {
            #region Entity data

            ViewerStackPanel externalRelationEntityData = new ViewerStackPanel(mainFrame, "Entità principale e dipendente");
            // Principal Entity Multiplicity
            var lblPrincipalEntityMultiplicity = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationEntityData, "Multiplicita entità principale", lblPrincipalEntityMultiplicity);
            Binder.Add(lblPrincipalEntityMultiplicity, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.PrincipalMultiplicity), BindingMode.OneWay));
            // Dependent Entity Multiplicity
            var lblDependentEntityMultiplicity = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationEntityData, "Multiplicita entità dipendente", lblDependentEntityMultiplicity);
            Binder.Add(lblDependentEntityMultiplicity, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.DependentMultiplicity), BindingMode.OneWay));

            // ExternalBizHandlerName
            var lblExternalBizHandlerName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationEntityData, "Gestore del business", lblExternalBizHandlerName);
            // ExternalBizHandlerName exists only in the external relation panel. The internal
            // relation section has no matching row.
            Binder.Add(lblExternalBizHandlerName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.ExternalBizHandlerName), BindingMode.OneWay));

            // Principal Entity Navigation Property Name
            var lblPrincipalEntityNavigationPropertyName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationEntityData, "Nome NavigationProperty principale", lblPrincipalEntityNavigationPropertyName);
            Binder.Add(lblPrincipalEntityNavigationPropertyName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.PrincipalNavigationPropertyName), BindingMode.OneWay));

            // Principal Entity Navigation Property Get Modifier
            var combPrincipalEntityNavigationPropertyGetModifier = new TMSComboBox() { Enabled = false };
            AddPairControl(externalRelationEntityData, "Visibilità Getter principale", combPrincipalEntityNavigationPropertyGetModifier);
            Binder.Add(combPrincipalEntityNavigationPropertyGetModifier, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ModifiersList).Name, BindingMode.OneWay));
            // The principal getter and setter combos share ModifiersList, as in every other
            // visibility combo here.
            Binder.Add(combPrincipalEntityNavigationPropertyGetModifier, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.PrincipalNavigationPropertyGetModifier), BindingMode.OneWay, true));
            // Principal Entity Navigation Property Set Modifier
            var combPrincipalEntityNavigationPropertySetModifier = new TMSComboBox() { Enabled = false };
            AddPairControl(externalRelationEntityData, "Visibilità Setter principale", combPrincipalEntityNavigationPropertySetModifier);
            Binder.Add(combPrincipalEntityNavigationPropertySetModifier, new RangeValuesPropertyBindingConfig(ToProperty(o => o.ModifiersList).Name, BindingMode.OneWay));
            Binder.Add(combPrincipalEntityNavigationPropertySetModifier, new SelectedItemPropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.PrincipalNavigationPropertySetModifier), BindingMode.OneWay, true));



            // Deserilization level
            var lblDeserilizationLevel = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationEntityData, "Deserialization level", lblDeserilizationLevel);
            // The level and its name are read through RelatedDLevel. The path becomes
            // "EntityExternalRelationSelected.Descriptor.RelatedDLevel.DeserializationLevel".
            Binder.Add(lblDeserilizationLevel, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.RelatedDLevel.DeserializationLevel), BindingMode.OneWay));
            // Deserilization name
            var lblDeserilizationName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationEntityData, "Deserialization name", lblDeserilizationName);
            Binder.Add(lblDeserilizationName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.RelatedDLevel.DeserializationName), BindingMode.OneWay));

            // Type name
            var lblTypeName = new TMSTextValue() { ReadOnly = true };
            AddPairControl(externalRelationEntityData, "Type name", lblTypeName);
            // TypeName is shown as plain text through a value binding.
            Binder.Add(lblTypeName, new ValuePropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.TypeName), BindingMode.OneWay));


            // Is External non Db Mapped
            var chkIsExternalNotDBMapped = new TMSCheckBox() { ReadOnly = true };
            AddPairControl(externalRelationEntityData, "External non DB-Mapped?", chkIsExternalNotDBMapped);
            // ExternalNotDBMapped is bound to the checked state of a ReadOnly checkbox.
            Binder.Add(chkIsExternalNotDBMapped, new CheckedPropertyBindingConfig(ToPropertyPath(o => o.EntityExternalRelationSelected.Descriptor.ExternalNotDBMapped), BindingMode.OneWay));

            #endregion Entity data
        }

        /// <summary>
        /// Adds the external relation's property grid. It is identical to the internal one apart
        /// from its source path, EntityExternalRelationSelected.GridPropertyData.
        /// </summary>
        private void HandleEntityExternalRelationProperties(TMSFrame mainFrame)
        {
            #region Gestione proprietà relazione

            // The caption and column setup match the internal relation grid. Only the binding path
            // differs.
            TMSGrid gridProperty = AddDockGrid(mainFrame, "Dettaglio proprietà relazione", ToPropertyPath(o => o.EntityExternalRelationSelected.GridPropertyData));
            BaseColumn colPrincipalProperties = new BaseColumn("Proprietà entità principale", "principalPropertyColName")
            {
                Width = 180
            };
            gridProperty.Columns.Add(colPrincipalProperties);
            BaseColumn colDependentProperties = new BaseColumn("Proprietà entità dipendente", "dependentPropertyColName")
            {
                Width = 180
            };
            gridProperty.Columns.Add(colDependentProperties);
            #endregion Gestione proprietà relazione
        }

        #endregion EntityDescriptor


        /// <summary>
        /// Aggiunge un tmsgrid ridimensionabile
        /// </summary>
        /// <param name="mainFrame">Frame a cui aggiungere la griglia</param>
        /// <param name="gridCaption">Titolo della griglia</param>
        /// <param name="bindingPath">Percorso della proprietà dei dati della griglia</param>
        /// <returns>La griglia creata</returns>
        private TMSGrid AddDockGrid(TMSFrame mainFrame, String gridCaption, String bindingPath)
        {
            // The grid is wrapped in a bordered, captionless frame that stacks inside mainFrame
            // with StackLayoutInfo(150) and 10/5 margins. The frame uses a dock manager so the
            // grid inside can fill it.
            TMSFrame frmGrid = new TMSFrame { HasBorder = true, Caption = string.Empty, LayoutInfo = new StackLayoutInfo(150) { Margin = new System.Windows.Thickness() { Left = 10, Top = 5, Right = 10, Bottom = 5 } }, LayoutManager = new DockLayoutManager() };
            // The wrapper frame is added to mainFrame before the grid is created, so the grid
            // takes the wrapper's place in the stack order.
            mainFrame.AddControl(frmGrid);
            // The grid is docked Fill within the wrapper. Unlike the tree, its GridType is left
            // unchanged.
            TMSGrid gridDLevel = new TMSGrid(gridCaption, false) { LayoutInfo = new DockLayoutInfo(DockStyle.Fill) };
            frmGrid.AddControl(gridDLevel);
            // Binds the grid's data to the dotted path the caller built with ToPropertyPath. The
            // binding is registered before the caller adds any columns.
            Binder.Add(gridDLevel, new GridDataPropertyBindingConfig(bindingPath));
            // Returns the grid so the caller can add columns. This method adds none itself.
            return gridDLevel;
        }

        /// <summary>
        /// Creates the top-level frame for one detail panel. It is fill-docked, stacks its children
        /// with StackLayoutManager, and is scrollable. Its visibility is bound to the given view
        /// model property. It throws ArgumentNullException for null and does not add the frame
        /// anywhere.
        /// </summary>
        private TMSFrame GetMainStackPanel(PropertyInfo propertyInfo)
        {
            if (propertyInfo == null)
            {
                throw new ArgumentNullException("propertyInfo");
            }
            // DockStyle.Fill on every panel frame lets them all occupy the right pane. Their bound
            // visibility, not their layout, determines which one is seen.
            TMSFrame stackPanel = new TMSFrame(false) { LayoutInfo = new DockLayoutInfo(DockStyle.Fill), LayoutManager = new StackLayoutManager(), IsScrollable = true };
            // Only propertyInfo.Name is used, so the property must be a direct member of the view
            // model. Every call in this form passes a single-member lambda to ToProperty.
            this.Binder.Add(stackPanel, new VisiblePropertyBindingConfig(propertyInfo.Name));
            return stackPanel;
        }



        /// <summary>
        /// Adds one labelled row to mainFrame: a frame with StackLayoutInfo(25), 5/2 margins and a
        /// dock manager, holding a label docked left with DockLayoutInfo(DockStyle.Left, 150) and
        /// the value control docked Fill. It throws for a null frame. A null valueControl leaves a
        /// row with only the label.
        /// </summary>
        private void AddPairControl(TMSFrame mainFrame, string labelCaption, BaseBoundedControl valueControl)
        {
            if (mainFrame == null)
            {
                throw new ArgumentNullException("mainFrame");
            }
            // Each row gets its own small frame, so the label and value can dock side by side
            // while the section stacks rows vertically.
            TMSFrame frame = new TMSFrame(false) { LayoutInfo = new StackLayoutInfo(25) { Margin = new System.Windows.Thickness() { Left = 5, Top = 2, Right = 5, Bottom = 2 } }, LayoutManager = new DockLayoutManager() };
            mainFrame.AddControl(frame);

            // The label is added before the value control. The value is the last child, docked
            // Fill, and takes the width the label leaves.
            TMSLabel lblLabel = new TMSLabel { Caption = labelCaption, LayoutInfo = new DockLayoutInfo(DockStyle.Left, 150) };
            frame.AddControl(lblLabel);
            // A null value control is not an error. The label row has already been added, and the
            // method stops there. Every call in this form passes a new control.
            if (valueControl == null)
            {
                return;
            }
            // Any LayoutInfo set on the control by the caller is replaced here with
            // DockStyle.Fill.
            valueControl.LayoutInfo = new DockLayoutInfo(DockStyle.Fill);
            frame.AddControl(valueControl);
        }
        #endregion Private Methods

        #region Utility Methods

        /// <summary>
        /// Converts a lambda over the view model into a dotted binding path by working on the
        /// body's text. It drops "Convert(" wrappers and closing parentheses, then cuts everything
        /// up to the first dot. It works only for plain member chains without method calls or
        /// indexers. A null expression throws ArgumentNullException.
        /// </summary>
        private static String ToPropertyPath(Expression<Func<MetadataViewerViewModel, object>> expression)
        {
            if (expression == null)
            {
                throw new ArgumentNullException("function");
            }
            // The body's text includes the lambda's parameter name. For example, o =>
            // o.EntitySelected.Descriptor.EntityName gives
            // "o.EntitySelected.Descriptor.EntityName".
            String result = expression.Body.ToString();
            if (String.IsNullOrEmpty(result))
            {
                // An empty body text yields null. Callers pass the result straight to a binding
                // config without checking for it.
                return null;
            }
            // A value-type member boxed to object, such as a bool or number, has a body like
            // "Convert(o.EntitySelected.Descriptor.IsFreeExtension)". Both removals reduce it to
            // "o.EntitySelected.Descriptor.IsFreeExtension". Every ")" is removed, so the lambda
            // must contain no calls.
            result = result.Replace("Convert(", String.Empty).Replace(")", String.Empty);
            // Removes the parameter name and its dot, turning
            // "o.GroupSelected.Descriptor.GroupName" into "GroupSelected.Descriptor.GroupName".
            // With no dot, IndexOf gives -1, so Substring(0) returns the whole text unchanged.
            return result.Substring(result.IndexOf('.') + 1);
        }

        private static PropertyInfo ToProperty(Expression<Func<MetadataViewerViewModel, object>> expr)
        {
            // Delegates to ReflectionHelper to get the PropertyInfo from the lambda. Callers in
            // this form use only its Name, with the binding configs and with GetMainStackPanel.
            return ReflectionHelper.PropertyInfo<MetadataViewerViewModel>(expr);
        }

        /// <summary>
        /// Metodo di utilità per il recupero del methodINfo di una action di ViewModel
        /// </summary>
        /// <param name="expr">Azione del viewMOdel di cui ricavare il methodInfo</param>
        /// <returns>MethodInfo per la proprietà di destinazione</returns>
        private static MethodInfo ToMethod(Expression<Action<MetadataViewerViewModel>> expr)
        {
            // The method counterpart of ToProperty. It resolves an Action lambda over the view
            // model to a MethodInfo through the same ReflectionHelper.
            return ReflectionHelper.MethodInfo<MetadataViewerViewModel>(expr);
        }

        #endregion Utility Methods
    }
}
