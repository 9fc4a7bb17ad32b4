/*
 * Edits a biz descriptor's entity graph through a flat tree of EntitiesTreeNode items. BuildTree
 * walks the biz, its root entity, and each entity's properties, internal and external relations
 * and derived entities, giving every node an ID, a parent ID and the ID of the entity node that
 * owns it. Setting TreeSelectedItem resolves that owning entity into SelectedEntity and
 * _selectedEntityNode. LoadContentViewModel then shows one of five detail view models and, except
 * for the biz node, clears the descriptors held by the others. The New and Delete commands hold a
 * dialog in DialogContentViewModel; its OK path changes the descriptors, rebuilds the whole tree
 * and reselects a node by descriptor reference. The constructors that take a biz descriptor or
 * name build no tree, so InitEntitiesViewModel must run after BizDescriptor is set and before any
 * selection or command, because it creates the panels those paths use.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.DescriptorsConfigurator.Helpers;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.DescriptorsConfigurator.Views;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using PropertyDescriptor = SolraDex.AlyCE.MetaData.Descriptors.PropertyDescriptor;
using PropertyDescriptorCollection = SolraDex.AlyCE.MetaData.Descriptors.PropertyDescriptorCollection;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.Shared.Utils;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    /// <summary>
    /// Holds the tree, the current selection and the open dialog for one biz. Structural edits
    /// change the descriptors and then rebuild the tree with BuildTree, while label edits reported
    /// by the detail view models are written straight onto the selected node.
    /// </summary>
    public class EntitiesViewModel : BaseViewModel
    {
        /// <summary>
        /// Entity owning the current tree selection, or null when the biz node is selected;
        /// NewProperty, NewDerivedEntity, DeleteSelectedEntity and the command checks act on it.
        /// </summary>
        IEntityDescriptor _selectedEntity;
        /// <summary>
        /// One entity panel shared by the root and every other entity node: LoadEntityDetails swaps
        /// its EntityRoot instead of creating a new instance, so its single PropertyChanged
        /// subscription stays attached.
        /// </summary>
        private EntityRootViewModel _entityViewModel;
        /// <summary>
        /// Panel shown for group and empty nodes; its Message is cleared whenever another panel is
        /// loaded.
        /// </summary>
        private EmptyPropertyInfoViewModel _emptyPropertyInfoViewModel;
        /// <summary>
        /// Entity list handed to _entityViewModel. InitEntitiesViewModel fills it as a new
        /// collection copied from the external list, so NewDerivedEntity's additions here do not
        /// reach _externalEntityList.
        /// </summary>
        ObservableCollection<IEntityDescriptor> _entityList;
        /// <summary>
        /// Entities offered to the relation, property and entity dialogs. NewIntRelation appends
        /// newly created dependents to it, and ManageEntityListForNewExternalRelation replaces it
        /// with the caller's list.
        /// </summary>
        List<EntityDescriptor> _externalEntityList;
        /// <summary>
        /// Internal entities shared with the relation panel; NewIntRelation adds new dependents,
        /// and DeleteSelectedInternalRelation removes one when the owning entity's last relation to
        /// it goes.
        /// </summary>
        ObservableCollection<IEntityDescriptor> _internalEntityList;
        /// <summary>
        /// Panel currently shown for the selected node; typed as object because it holds any of the
        /// five detail view models.
        /// </summary>
        private object _selectedTreeNodeContentViewModel;
        /// <summary>
        /// Property panel, created only by InitEntitiesViewModel and then reused for every property
        /// node.
        /// </summary>
        private GeneralPropertyInfoViewModel _propertyDetailsViewModel;
        /// <summary>
        /// One relation panel for both internal and external relation nodes; LoadRelationDetails
        /// tells it which kind it shows.
        /// </summary>
        private RelationPropertyInfoViewModel _relationPropertyInfoViewModel;
        private IBizDescriptor _bizDescriptor;
        /// <summary>
        /// Panel for the biz node, built from BizDescriptor and _bizState in InitEntitiesViewModel.
        /// </summary>
        private BizDescriptorViewModel _bizViewModel;
        /// <summary>
        /// Component names. Loading happens only while this is null, so after a success it is never
        /// reloaded, and after a failure it stays null and the next load tries again.
        /// </summary>
        private List<string> ComponentsList;
        /// <summary>
        /// State handed to BizDescriptorViewModel; the biz-name and biz-root constructors set it to
        /// Load.
        /// </summary>
        private MainViewModel.Biz_State _bizState;
        /// <summary>
        /// May be a node object from an earlier tree, since BuildTree replaces every node and the
        /// setter ignores a node whose ID equals this one's.
        /// </summary>
        private EntitiesTreeNode _treeSelectedItem;
        /// <summary>
        /// Flat list of every node; the hierarchy is expressed through the nodes' ID fields rather
        /// than by nesting.
        /// </summary>
        private ObservableCollection<EntitiesTreeNode> _bizPropertiesTree;
        /// <summary>
        /// Raised by DeleteSelectedEntity after a confirmed deletion, with the deleted descriptor
        /// as sender.
        /// </summary>
        public event EventHandler EntityDeleted;
        /// <summary>
        /// Raised before the external relation dialog is created, so a handler that calls
        /// ManageEntityListForNewExternalRelation changes the list that dialog receives.
        /// </summary>
        public event EventHandler NewExternalRelationRequested;

        /// <summary>
        /// Only LoadContentViewModel sets this; the notification lets the detail area switch
        /// panels.
        /// </summary>
        public object TreeNodeContentViewModel
        {
            get { return _selectedTreeNodeContentViewModel; }
            set
            {
                _selectedTreeNodeContentViewModel = value;
                OnPropertyChanged("TreeNodeContentViewModel");
            }
        }
        /// <summary>
        /// Also re-raised whenever the biz panel reports any change of its own.
        /// </summary>
        public IBizDescriptor BizDescriptor
        {
            get { return _bizDescriptor; }
            set
            {
                _bizDescriptor = value;
                OnPropertyChanged("BizDescriptor");
            }

        }
        /// <summary>
        /// Selection is compared by node ID, not by reference. A value with the same ID as the
        /// current node, such as its rebuilt copy after BuildTree, is ignored entirely: no
        /// notification, no entity update and no content reload.
        /// </summary>
        public EntitiesTreeNode TreeSelectedItem
        {
            get { return _treeSelectedItem; }
            set
            {
                EntitiesTreeNode _itemSelected = value;
                // A null node counts as ID -1, so going from null to the biz node (ID 1), or from
                // any node to null, counts as a change.
                int iNewSelectedId  = _itemSelected == null ? -1 : _itemSelected.ID;
                int iOldSelectedId =  _treeSelectedItem == null ? -1 : _treeSelectedItem.ID;
               
                if (iNewSelectedId != iOldSelectedId)
                {
                    _treeSelectedItem = _itemSelected;
                    if (_treeSelectedItem != null)
                    {
                        // Only the biz node is built with parent 0, so selecting it leaves no
                        // owning entity.
                        if (_treeSelectedItem.ParentID != 0) //Non è il primo livello
                        {
                            // Entity nodes own themselves: each becomes both the owning node and
                            // SelectedEntity.
                            if (_treeSelectedItem.NodeType == EntityTreeNodeType.Entity || _treeSelectedItem.NodeType == EntityTreeNodeType.EntityRoot)
                            {
                                _selectedEntityNode = _treeSelectedItem;
                                SelectedEntity = _treeSelectedItem.Entity as IEntityDescriptor;
                            }
                            else
                            {
                                // Property, relation and group nodes carry their owning entity
                                // node's ID in ParentEntityId. First throws if that ID is not in
                                // the current tree, so the node must come from the latest
                                // BuildTree. Example: property node 6 under root entity 2 resolves
                                // to node 2.
                                _selectedEntityNode = _bizPropertiesTree.First(node => node.ID == _treeSelectedItem.ParentEntityId);
                                if (_selectedEntityNode.NodeType == EntityTreeNodeType.Entity || _selectedEntityNode.NodeType == EntityTreeNodeType.EntityRoot)
                                {
                                    SelectedEntity = _selectedEntityNode.Entity as IEntityDescriptor;
                                }
                                else
                                    SelectedEntity = null;
                            }
                        }
                        else
                            SelectedEntity = null;
                    }
                    else
                        SelectedEntity = null;
                    // Content is reloaded only on a real change; LoadContentViewModel reads
                    // TreeSelectedItem, so the field must already hold the new node by now.
                    OnPropertyChanged("TreeSelectedItem");
                    LoadContentViewModel();
                }
            }
        }

        /// <summary>
        /// The setter raises no notification; every place that changes the value raises
        /// IsSelectedEntity itself.
        /// </summary>
        private bool isSelectedEntity = false;
        public bool IsSelectedEntity
        {
            get { return isSelectedEntity; }
            set { isSelectedEntity = value; }
        }

        /// <summary>
        /// Entity node owning the current selection. The relation, deletion and external-list
        /// methods read its Entity rather than SelectedEntity. It is left unchanged when the biz
        /// node is selected and may belong to an earlier tree, but its Entity still references the
        /// descriptor, which BuildTree does not replace.
        /// </summary>
        private EntitiesTreeNode _selectedEntityNode = null;

        /// <summary>
        /// Code that assigns the field directly, as BuildTree does, must raise this notification
        /// itself.
        /// </summary>
        public ObservableCollection<EntitiesTreeNode> BizPropertiesTree
        {
            get { return _bizPropertiesTree; }
            set
            {
                _bizPropertiesTree = value;
                OnPropertyChanged("BizPropertiesTree");
            }
        }
        private EntityDescriptor _entityRoot;
        /// <summary>
        /// Root of the entity graph; setting it also notifies the names bound to the selection and
        /// the entity panel.
        /// </summary>
        public EntityDescriptor EntityRoot
        {
            get { return _entityRoot; }
            set
            {
                _entityRoot = value;
                OnPropertyChanged("EntityRoot");
                OnPropertyChanged("SelecedEntity");
                OnPropertyChanged("EntityViewModel");
            }
        }
        /// <summary>
        /// Keeps IsSelectedEntity equal to whether an entity is selected, then refreshes the names
        /// bound to the selection.
        /// </summary>
        public IEntityDescriptor SelectedEntity
        {
            get { return _selectedEntity; }
            set
            {
                _selectedEntity = value;
                if (_selectedEntity != null)
                {
                    IsSelectedEntity = true;
                }
                else
                {
                    IsSelectedEntity = false;
                }
                OnPropertyChanged("IsSelectedEntity");
                OnPropertyChanged("EntityRoot");
                OnPropertyChanged("SelectedEntity");
                OnPropertyChanged("EntityViewModel");
            }
        }
        /// <summary>
        /// Mirrors edits from the entity panel: an EntityNameVal change renames the selected node
        /// in place, without a rebuild, so the tree label follows the edit. The sender is cast to
        /// EntityRootViewModel because this handler is only attached to _entityViewModel.
        /// </summary>
        private void EntityViewModel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "EntityViewModel")
            {
                IsSelectedEntity = true;
                OnPropertyChanged("IsSelectedEntity");
            }
            else if (e.PropertyName == "EntityNameVal")
            {
                // Skipped while the panel shows no entity, which is the case after another panel
                // was loaded and cleared its EntityRoot.
                if (TreeSelectedItem != null && ((EntityRootViewModel)sender).EntityRoot != null)
                {
                    TreeSelectedItem.Name = ((EntityRootViewModel)sender).EntityNameVal;
                    OnPropertyChanged("SelectedItem");
                    OnPropertyChanged("TreeSelectedItem");
                    OnPropertyChanged("BizPropertiesTree");
                    OnPropertyChanged("Name");
                }
            }
        }
        /// <summary>
        /// Flags that no entity is selected when the empty panel reports a change under its own
        /// property name.
        /// </summary>
        private void EmptyPropertyInfoViewModel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "EmptyPropertyInfoViewModel")
            {
                IsSelectedEntity = false;
                OnPropertyChanged("IsSelectedEntity");
            }
            else { }

        }


        /// <summary>
        /// Builds the tree straight from a root entity and its biz, without the biz, property and
        /// relation panels that InitEntitiesViewModel creates. The given list is kept by reference
        /// as the entity panel's list.
        /// </summary>
        public EntitiesViewModel(IEntityDescriptor entitiyRoot, ObservableCollection<IEntityDescriptor> externalEntityList)
        {
            // The cast needs an EntityDescriptor; any other IEntityDescriptor implementation
            // throws InvalidCastException.
            this.EntityRoot = (EntityDescriptor)entitiyRoot;
            this._entityList = externalEntityList;
            if (EntityRoot != null) this.BizDescriptor = EntityRoot.BizDescriptor;
            _emptyPropertyInfoViewModel = new EmptyPropertyInfoViewModel(string.Empty);
            if (EntityRoot != null)
            {
                _entityViewModel = new EntityRootViewModel(EntityRoot, this._entityList);
                this.SelectedEntity = EntityRoot;
            }
            else
            {
                _entityViewModel = new EntityRootViewModel(null, this._entityList);
            }
            BuildTree();
            _entityViewModel.PropertyChanged += new PropertyChangedEventHandler(EntityViewModel_PropertyChanged);
            _emptyPropertyInfoViewModel.PropertyChanged += new PropertyChangedEventHandler(EmptyPropertyInfoViewModel_PropertyChanged);
        }
        /// <summary>
        /// Starts in Load state and fills ComponentsList; BizDescriptor stays unset until Load or
        /// the caller assigns it.
        /// </summary>
        public EntitiesViewModel(string bizName)
        {
            this._bizState = MainViewModel.Biz_State.Load;
            AsyncHelper.RunSync(() => LoadComponentsListAsync());
        }
        /// <summary>
        /// Starts in Load state with the given biz; no components are loaded and no tree exists
        /// until InitEntitiesViewModel runs.
        /// </summary>
        public EntitiesViewModel(IBizDescriptor bizRoot)
        {
            this._bizState = MainViewModel.Biz_State.Load;
            this.BizDescriptor = bizRoot;
        }
        /// <summary>
        /// Keeps the caller's state for the biz panel and loads the component list.
        /// </summary>
        public EntitiesViewModel(BizDescriptor bizDescriptor, MainViewModel.Biz_State state)
        {
            this._bizState = state;
            this.BizDescriptor = bizDescriptor;
            AsyncHelper.RunSync(() => LoadComponentsListAsync());
        }
        /// <summary>
        /// Second phase of construction: needs BizDescriptor with a non-null EntityRoot, creates
        /// every detail panel, builds the tree and selects the biz node. The external list is
        /// stored as given, while the entity panel gets a copy of it.
        /// </summary>
        public void InitEntitiesViewModel(List<EntityDescriptor> externalEntityList, ObservableCollection<IEntityDescriptor> internalEntityList)
        {
            IEntityDescriptor _entityDescriptor = BizDescriptor.EntityRoot;
            EntityRoot = (EntityDescriptor)_entityDescriptor;
            this._entityList = new ObservableCollection<IEntityDescriptor>(externalEntityList);
            this._externalEntityList = externalEntityList;
            this._internalEntityList = internalEntityList;

            _emptyPropertyInfoViewModel = new EmptyPropertyInfoViewModel(string.Empty);
            _emptyPropertyInfoViewModel.PropertyChanged += new PropertyChangedEventHandler(EmptyPropertyInfoViewModel_PropertyChanged);

            // The cast needs BizDescriptor to hold a BizDescriptor instance.
            _bizViewModel = new BizDescriptorViewModel((BizDescriptor)this.BizDescriptor, _bizState);
            _bizViewModel.PropertyChanged += _bizViewModel_PropertyChanged;

            //Inizializzazione del viewModel dei dettagli delle proprietà
            if (_propertyDetailsViewModel == null)
            {
                IPropertyDescriptor _propertyDescriptor = null;
                
                // The property panel starts on the root's first property, or on none when the root
                // has no properties; EntityRoot must be non-null here.
                if (this.EntityRoot.Properties != null && this.EntityRoot.Properties.Count > 0)
                {
                    _propertyDescriptor = EntityRoot.Properties[0];
                }
                _propertyDetailsViewModel = new GeneralPropertyInfoViewModel(_propertyDescriptor, EntityRoot);
            }
            _propertyDetailsViewModel.PropertyChanged += _propertyDetailsViewModel_PropertyChanged;

            //Inizializzazione del generale viewModel delle proprieta di relazione
            _relationPropertyInfoViewModel = new RelationPropertyInfoViewModel(_internalEntityList, null, this._externalEntityList);
            // Renames made in the relation panel reach the tree through this handler.
            _relationPropertyInfoViewModel.PropertyChanged += new PropertyChangedEventHandler(_relationPropertyInfoViewModel_PropertyChanged);

            //Inizializzazione del viewModel delle proprietá di entitá
            if (EntityRoot != null)
            {
                // Replaces any entity panel made by an earlier constructor; the new instance gets
                // its own handler below.
                _entityViewModel = new EntityRootViewModel(EntityRoot, this._entityList);
                // This selection lasts only until the biz node is selected at the end, whose
                // parent 0 sets SelectedEntity back to null.
                this.SelectedEntity = EntityRoot;
            }
            else
            {
                _entityViewModel = new EntityRootViewModel(null, this._entityList);
            }
            _entityViewModel.PropertyChanged += new PropertyChangedEventHandler(EntityViewModel_PropertyChanged);

            // Built last, because selecting a node loads content into the panels created above.
            BuildTree();

            //La selezione iniziale è sul descrittore del biz
            TreeSelectedItem = _bizPropertiesTree[0];
        }
        /// <summary>
        /// A PrincipalNavigationPropertyName change renames the selected relation node in place,
        /// matching the label BuildTree gives relation nodes. Every change, whatever its name,
        /// raises IsSelectedProperty.
        /// </summary>
        void _relationPropertyInfoViewModel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "PrincipalNavigationPropertyName")
            {
                if (TreeSelectedItem != null && ((RelationPropertyInfoViewModel)sender).RelationDescriptor != null)
                {
                    TreeSelectedItem.Name = ((RelationPropertyInfoViewModel)sender).RelationDescriptor.PrincipalNavigationPropertyName;
                    OnPropertyChanged("SelectedItem");
                    OnPropertyChanged("TreeSelectedItem");
                    OnPropertyChanged("BizPropertiesTree");
                    OnPropertyChanged("Name");
                }
            }
            else { }
            this.OnPropertyChanged("IsSelectedProperty");
        }
        /// <summary>
        /// Only the PropertyDetailsViewModel notification carries a rename, applied when
        /// PropertyNameVal is non-null. Every change raises IsSelectedProperty.
        /// </summary>
        private void _propertyDetailsViewModel_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "PropertyDetailsViewModel")
            {
                if (TreeSelectedItem != null && ((GeneralPropertyInfoViewModel)sender).PropertyNameVal != null)
                {
                    TreeSelectedItem.Name = ((GeneralPropertyInfoViewModel)sender).PropertyNameVal;
                    OnPropertyChanged("BizPropertiesTree");
                    OnPropertyChanged("SelectedItem");
                    OnPropertyChanged("TreeSelectedItem");
                }
            }
            else { }
            this.OnPropertyChanged("IsSelectedProperty");
        }
        /// <summary>
        /// Any change in the biz panel is reported as a change of BizDescriptor.
        /// </summary>
        private void _bizViewModel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            OnPropertyChanged("BizDescriptor");
        }
        /// <summary>
        /// An empty name skips the lookup; null is not equal to string.Empty and is passed on.
        /// </summary>
        public async Task Load(string bizName)
        {
            if (bizName != string.Empty) await LoadDescriptor(bizName);
        }
        /// <summary>
        /// Contains no await, so it completes synchronously. A lookup failure is reported through
        /// SetError and clears the loading state instead of propagating.
        /// </summary>
        private async Task LoadDescriptor(string bizName)
        {
            try
            {
                //Ottengo il descrittore del biz
                this.BizDescriptor = DescriptorProvider.Instance.FindDescriptorsFromBizName(bizName);
            }
            catch (Exception ex)
            {
                SetError(ex.Message);
                ResetLoading();
            }
        }
        /// <summary>
        /// Like LoadDescriptor it contains no await, and failures end in SetError rather than an
        /// exception; the loading indicator is set before the fetch and reset after it.
        /// </summary>
        private async Task LoadComponentsListAsync()
        {
            try
            {
                if (this.ComponentsList == null)
                {
                    SetLoading(Strings.BizDescVM_SetLoad_Comps);
                    this.ComponentsList = DescriptorProvider.Instance.GetComponentList().ToList();
                    OnPropertyChanged("ComponentsList");
                    ResetLoading();
                }
            }
            catch (Exception ex)
            {
                SetError(ex.Message);
                ResetLoading();
            }
        }

        /// <summary>
        /// Chooses the detail panel from the selected node's type; each Load method points one
        /// panel at the node's descriptor and clears the others before the panel is shown.
        /// </summary>
        private void LoadContentViewModel()
        {
            // Assigning the biz node re-enters the TreeSelectedItem setter, which calls this
            // method for that node; the switch below then runs again for the same node. A cleared
            // selection therefore ends on the biz node, provided the tree exists.
            if (this.TreeSelectedItem == null)
            {
                TreeSelectedItem = _bizPropertiesTree[0];
            }
            switch (TreeSelectedItem.NodeType)
            {
                // The biz panel is shown as it is; the other panels keep whatever they last held.
                case EntityTreeNodeType.BizDescriptor:
                    TreeNodeContentViewModel = _bizViewModel;
                    break;
                case EntityTreeNodeType.EntityRoot:
                    LoadEntityDetails(TreeSelectedItem.Entity as IEntityDescriptor);
                    TreeNodeContentViewModel = this._entityViewModel;
                    break;
                case EntityTreeNodeType.EntityProperty:
                    LoadPropertyDetails(TreeSelectedItem.Entity as PropertyDescriptor);
                    TreeNodeContentViewModel = _propertyDetailsViewModel;
                    break;
                // Group and empty nodes share the empty panel; LoadEmptyPanel picks its message
                // from the node type.
                case EntityTreeNodeType.EntityInternalRelationRoot:
                case EntityTreeNodeType.EntityPropertyRoot:
                case EntityTreeNodeType.EntityExternalRelationRoot:
                case EntityTreeNodeType.EmptyNode:
                    LoadEmptyPanel();
                    TreeNodeContentViewModel = this._emptyPropertyInfoViewModel;
                    break;
                // Both relation kinds use one panel, told by the node type which kind it shows.
                case EntityTreeNodeType.EntityInternalRelation:
                case EntityTreeNodeType.EntityExternalRelation:
                    LoadRelationDetails(TreeSelectedItem.Entity as RelationDescriptor, TreeSelectedItem.NodeType);
                    TreeNodeContentViewModel = this._relationPropertyInfoViewModel;
                    break;
                // Non-root entities, dependents and derived ones alike, use the same panel as the
                // root.
                case EntityTreeNodeType.Entity:
                    LoadEntityDetails(TreeSelectedItem.Entity as IEntityDescriptor);
                    TreeNodeContentViewModel = this._entityViewModel;
                    break;
                // Any node type not listed leaves the current panel and its contents unchanged.
                default:
                    break;
            }
        }

        /// <summary>
        /// Points the property panel at the property and empties the entity, relation and empty
        /// panels so none keeps an older selection.
        /// </summary>
        private void LoadPropertyDetails(PropertyDescriptor selectedProperty)
        {
            this._propertyDetailsViewModel.PropertyDescriptor = selectedProperty;
            this._emptyPropertyInfoViewModel.Message = string.Empty;
            this._entityViewModel.EntityRoot = null;
            this._relationPropertyInfoViewModel.RelationDescriptor = null;
        }
        /// <summary>
        /// selectedRelation must be non-null, since its name fields are read directly.
        /// </summary>
        private void LoadRelationDetails(RelationDescriptor selectedRelation, EntityTreeNodeType nodeType)
        {
            this._propertyDetailsViewModel.PropertyDescriptor = null;
            this._emptyPropertyInfoViewModel.Message = string.Empty;
            this._entityViewModel.EntityRoot = null;
            // Example: an EntityInternalRelation node gives Internal; EntityExternalRelation, the
            // only other type routed here, gives External.
            this._relationPropertyInfoViewModel.RelationType = nodeType == EntityTreeNodeType.EntityInternalRelation ? RelationPropertyInfoViewModel.Relation_Type.Internal : RelationPropertyInfoViewModel.Relation_Type.External;
            // Must come before the last line, which reaches the relation through the panel's
            // RelationDescriptor.
            _relationPropertyInfoViewModel.RelationDescriptor = selectedRelation;
            _relationPropertyInfoViewModel.RelationDescriptorName = selectedRelation.RelationName;
            _relationPropertyInfoViewModel.PrincipalNavigationPropertyName = selectedRelation.PrincipalNavigationPropertyName;
            _relationPropertyInfoViewModel.RelationDescriptor.DependentNavigationPropertyName = selectedRelation.DependentNavigationPropertyName;
        }
        /// <summary>
        /// Rebuilds the whole tree from the descriptors, so every node object is replaced and
        /// earlier node references no longer belong to BizPropertiesTree. The biz node gets ID 1
        /// with parent 0, and the root entity gets ID 2. The TreeSelectedItem setter relies on
        /// parent 0 marking the first level. Derived entities are walked, like dependents of
        /// internal relations. Example: a root entity with two properties and no relations gives
        /// IDs 1 to 7, with the properties at 6 and 7. BizDescriptor and EntityRoot must be
        /// non-null.
        /// </summary>
        private void BuildTree()
        {
            _bizPropertiesTree = new ObservableCollection<EntitiesTreeNode>();
            int index = 1;
            _bizPropertiesTree.Add(new EntitiesTreeNode(index++, 0, 0, BizDescriptor.BizName, this.BizDescriptor, EntityTreeNodeType.BizDescriptor));

            int root = index;
            _bizPropertiesTree.Add(new EntitiesTreeNode(index++, 1, root, EntityRoot.EntityName, this.EntityRoot, EntityTreeNodeType.EntityRoot));

            InsertRecursiveEntitiesInTree(ref index, root, EntityRoot);
            // The field was replaced directly, bypassing the BizPropertiesTree setter, so the
            // change is raised here.
            OnPropertyChanged("BizPropertiesTree");
        }
        /// <summary>
        /// Adds the three group nodes of an entity, then its properties, its internal relations
        /// (each followed by its dependent entity's subtree), its external relations and derived entities. IDs come
        /// from the shared counter, so they are unique and follow insertion order. Properties and
        /// ExternalRelations are read without a null check and must be non-null; InternalRelations
        /// may be null.
        /// </summary>
        private void InsertRecursiveEntitiesInTree(ref int index, int father, EntityDescriptor entity)
        {
            // precFather is this entity's node ID; every group, property and relation node of this
            // entity records it as owning entity.
            int precFather = father;

            father = index;
            // The three group IDs are kept so property and relation nodes can name their group as
            // parent.
            var internalEntity = index;
            // Group nodes hang directly under the entity node and are owned by it.
            _bizPropertiesTree.Add(new EntitiesTreeNode(index++, precFather, precFather, EntityTreeNodeType.EntityPropertyRoot));
            var internalRelation = index;
            _bizPropertiesTree.Add(new EntitiesTreeNode(index++, precFather, precFather, EntityTreeNodeType.EntityInternalRelationRoot));
            var externalRelation = index;
            _bizPropertiesTree.Add(new EntitiesTreeNode(index++, precFather, precFather, EntityTreeNodeType.EntityExternalRelationRoot));

            foreach (PropertyDescriptor property in entity.Properties)
            {
                // Properties sit under the property group, in the order of entity.Properties.
                _bizPropertiesTree.Add(new EntitiesTreeNode(index++, internalEntity, precFather, property.PropertyName, property, EntityTreeNodeType.EntityProperty));
            }
            if (entity.InternalRelations != null)
            {
                int parentFather = 0;
                foreach (RelationDescriptor relation in entity.InternalRelations)
                {
                    // Example with index 8: the relation node gets ID 8, and the dependent entity
                    // node gets ID 9 with parent 8. Since index++ is evaluated before index - 1,
                    // its owner argument is 9, itself. The recursive call then gets father 9 and
                    // next index 10.
                    parentFather = index;
                    _bizPropertiesTree.Add(new EntitiesTreeNode(index++, internalRelation, precFather, relation.PrincipalNavigationPropertyName, relation, EntityTreeNodeType.EntityInternalRelation));
                    // Each internal relation needs a non-null DependentEntityDescriptor here.
                    _bizPropertiesTree.Add(new EntitiesTreeNode(index++, parentFather, index - 1, relation.DependentEntityDescriptor.EntityName, relation.DependentEntityDescriptor, EntityTreeNodeType.Entity));
                    // A relation whose dependent has this entity's name gets its relation and
                    // entity nodes but no subtree, which keeps a self-relation from recursing
                    // endlessly; the comparison is by name only.
                    if (relation.DependentEntityDescriptor.EntityName != entity.EntityName)
                    {
                        InsertRecursiveEntitiesInTree(ref index, index - 1, relation.DependentEntityDescriptor);
                    }
                }
            }
            foreach (RelationDescriptor relation in entity.ExternalRelations)
            {
                // External relations are listed without any subtree for their dependent entity.
                _bizPropertiesTree.Add(new EntitiesTreeNode(index++, externalRelation, precFather, relation.PrincipalNavigationPropertyName, relation, EntityTreeNodeType.EntityExternalRelation));
            }
            // NewDerivedEntity selects the new derived entity's node, and the delete command removes
            // a derived entity through its node.
            if (entity.DerivedEntities != null)
            {
                foreach (EntityDescriptor derivedEntity in entity.DerivedEntities)
                {
                    // Derived entity nodes sit directly under their base entity's node, not under
                    // a group, and own themselves, as dependents do.
                    _bizPropertiesTree.Add(new EntitiesTreeNode(index++, precFather, index - 1, derivedEntity.EntityName, derivedEntity, EntityTreeNodeType.Entity));
                    InsertRecursiveEntitiesInTree(ref index, index - 1, derivedEntity);
                }
            }
        }
        /// <summary>
        /// Asks for confirmation, then removes the first entity with the selected name found under
        /// the root. Whatever the answer, the selection returns to the root entity after a rebuild.
        /// </summary>
        public void DeleteSelectedEntity()
        {
            if (_selectedEntity != null)
            {
                // An entity without a name gets the generic header text instead of a message
                // formatted with the name.
                string msg = (!string.IsNullOrEmpty(_selectedEntity.EntityName)) ?
                    string.Format(Strings.EntsVM_DelEnt_MsgBox_Msg, _selectedEntity.EntityName) :
                    string.Format(Strings.EntsVM_DelEnt_MsgBox_Head);
                if (MessageBox.Show(msg, Strings.MsgBoxWarning_Head, MessageBoxButton.YesNo, MessageBoxImage.Question) == MessageBoxResult.Yes)
                {
                    // The search starts below the root, so the root itself is never removed; when
                    // no name matches, nothing is removed and the event is still raised.
                    this.DeleteRecursiveEntityDescriptor(EntityRoot, _selectedEntity.EntityName);
                    if (EntityDeleted != null) EntityDeleted(_selectedEntity, new EventArgs());
                }
                this.SelectedEntity = EntityRoot;
                BuildTree();
                // First returns the earliest match, the root's own node, ahead of any dependent
                // node that shows the root again.
                this.TreeSelectedItem = _bizPropertiesTree.First(node => node.Entity as IEntityDescriptor == EntityRoot);
                OnPropertyChanged("EntityViewModel");
                OnPropertyChanged("EntitiesList");
                OnPropertyChanged("SelecedEntity");
            }
        }
        /// <summary>
        /// Removes at most one entity, searching level by level: first this entity's own derived
        /// entities and internal-relation dependents, then the subtrees of each, derived before
        /// dependents. A dependent is removed by removing its whole relation, and external
        /// relations are not searched. Example: if a derived entity and a dependent both named X
        /// sit directly under the start, only the derived one is removed.
        /// </summary>
        private bool DeleteRecursiveEntityDescriptor(EntityDescriptor entityStart, string entityNameToFind)
        {
            if (entityStart.DerivedEntities != null)
            {
                var entityToDelete = entityStart.DerivedEntities.FirstOrDefault(X => X.EntityName == entityNameToFind);
                if (entityToDelete != null)
                {
                    entityStart.DerivedEntities.Remove(entityToDelete);
                    return true;
                }
            }
            if (entityStart.InternalRelations != null)
            {
                // Every internal relation needs a non-null dependent here.
                var relToDelete = entityStart.InternalRelations.FirstOrDefault<RelationDescriptor>(X => X.DependentEntityDescriptor.EntityName == entityNameToFind);
                if (relToDelete != null)
                {
                    entityStart.InternalRelations.Remove(relToDelete);
                    return true;
                }
            }
            if (entityStart.DerivedEntities != null)
                foreach (EntityDescriptor entity in entityStart.DerivedEntities)
                {
                    if (DeleteRecursiveEntityDescriptor(entity, entityNameToFind))
                        return true;
                }
            if (entityStart.InternalRelations != null)
                foreach (RelationDescriptor relation in entityStart.InternalRelations)
                {
                    if (DeleteRecursiveEntityDescriptor(relation.DependentEntityDescriptor, entityNameToFind))
                        return true;
                }
            return false;
        }
        /// <summary>
        /// Shows an entity and refreshes the panel's list, which NewDerivedEntity may have grown
        /// since the panel was created.
        /// </summary>
        private void LoadEntityDetails(IEntityDescriptor selectedEntity)
        {
            _entityViewModel.EntityRoot = selectedEntity;
            _entityViewModel.EntityList = this._entityList;
            _emptyPropertyInfoViewModel.Message = string.Empty;
            _relationPropertyInfoViewModel.RelationDescriptor = null;
            _propertyDetailsViewModel.PropertyDescriptor = null;
        }
        /// <summary>
        /// Group nodes get their own message; EmptyNode, or any other type, keeps the generic one.
        /// </summary>
        private void LoadEmptyPanel()
        {
            string message = Strings.EntsVM_EmptyPanelMsg;
            if (TreeSelectedItem != null)
                switch (TreeSelectedItem.NodeType)
                {
                    case EntityTreeNodeType.EntityPropertyRoot:
                    case EntityTreeNodeType.EntityInternalRelationRoot:
                    case EntityTreeNodeType.EntityExternalRelationRoot:
                        message = Strings.EntDetVM_EmptyPanelMsg;
                        break;
                }
            _emptyPropertyInfoViewModel.Message = message;
            _entityViewModel.EntityRoot = null;
            _relationPropertyInfoViewModel.RelationDescriptor = null;
            _propertyDetailsViewModel.PropertyDescriptor = null;
        }
        /// <summary>
        /// SelectedEntity must be non-null and the new descriptor an EntityDescriptor. The tree is
        /// rebuilt before selecting, and the new node is found by reference, so the descriptor must
        /// be the very instance added here.
        /// </summary>
        internal void NewDerivedEntity(IEntityDescriptor newEntityDescriptor)
        {
            if (SelectedEntity.DerivedEntities == null) SelectedEntity.DerivedEntities = new Collection<EntityDescriptor>();
            SelectedEntity.DerivedEntities.Add((EntityDescriptor)newEntityDescriptor);
            BuildTree();

            // Added after the rebuild; BuildTree does not read this list, so the order does not
            // change the tree.
            _entityList.Add(newEntityDescriptor);
            _entityViewModel.EntityList = _entityList;

            // Equality on interface-typed operands compares references, so this finds the node
            // holding this exact instance.
            this.TreeSelectedItem = _bizPropertiesTree.First(node => node.Entity as IEntityDescriptor == newEntityDescriptor);
            OnPropertyChanged("EntityViewModel");
            OnPropertyChanged("EntitiesList");
            OnPropertyChanged("SelectedEntity");
        }
        /// <summary>
        /// Creates a relation from the dialog's fields, rebuilds the tree and selects the result:
        /// the new relation node for an external relation, the dependent entity node for an
        /// internal one. An internal dialog with an empty entity name, or an external dialog
        /// without a selected dependent, creates nothing and leaves the tree as it is.
        /// </summary>
        public void NewRelation(object DialogContentViewModel)
        {
            IRelationDescriptor relation = null;
            // Defaults to internal; only a created external relation switches it.
            EntityTreeNodeType selectionType = EntityTreeNodeType.EntityInternalRelation;

            if (DialogContentViewModel is NewInternalRelationViewModel || DialogContentViewModel is NewExternalRelationViewModel)
            {
                if (DialogContentViewModel is NewInternalRelationViewModel)
                {
                    string dependentEntityName = (DialogContentViewModel as NewInternalRelationViewModel).EntityName;
                    HierarchyType strategy = (DialogContentViewModel as NewInternalRelationViewModel).HierarchyType;
                    IEntityDescriptor BaseEntity = (DialogContentViewModel as NewInternalRelationViewModel).BaseEntity;

                    if (!string.IsNullOrEmpty(dependentEntityName))
                    {
                        relation = NewIntRelation(dependentEntityName, strategy, BaseEntity, (DialogContentViewModel as NewInternalRelationViewModel).TPHPropertyDescriptor, (DialogContentViewModel as NewInternalRelationViewModel).TPHDiscriminatorValue);
                    }

                }
                else if (DialogContentViewModel is NewExternalRelationViewModel)
                {
                    if ((DialogContentViewModel as NewExternalRelationViewModel).SelectedDependantEntityName != null)
                    {
                        IEntityDescriptor dependentEntity = (DialogContentViewModel as NewExternalRelationViewModel).SelectedDependantEntityName.Entity;
                        if (dependentEntity != null)
                        {
                            relation = NewExtRelation(dependentEntity as EntityDescriptor);
                            selectionType = EntityTreeNodeType.EntityExternalRelation;
                        }
                    }
                }
                if (relation != null)
                {
                    _emptyPropertyInfoViewModel.Message = string.Empty;
                    BuildTree();
                    if (selectionType == EntityTreeNodeType.EntityExternalRelation)
                    {
                        this.TreeSelectedItem = _bizPropertiesTree.First(node => node.Entity as IRelationDescriptor == relation);
                    }
                    else
                    {
                        // First picks the earliest node holding the dependent, which may be an
                        // older occurrence when NewIntRelation reused an existing entity.
                        this.TreeSelectedItem = _bizPropertiesTree.First(node => node.Entity as IEntityDescriptor == relation.DependentEntityDescriptor);
                    }
                    // Only internal relations raise EntityInserted, with a null sender and the
                    // dependent entity, which may be an existing one that was reused.
                    if (EntityInserted != null)
                    {
                        if (selectionType == EntityTreeNodeType.EntityInternalRelation)
                        {
                            EntityInserted(null, new NewEntityEventArgs(relation.DependentEntityDescriptor as EntityDescriptor));
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The principal is the owning entity of the current selection. If it already has internal
        /// relations to a dependent with the same name, that dependent is reused and the count of
        /// those relations makes the new relation name unique; otherwise a new entity is created,
        /// registered in the entity lists and given copies of the principal's key properties.
        /// </summary>
        private IRelationDescriptor NewIntRelation(string dependentEntityName, HierarchyType strategy, IEntityDescriptor baseEntity, PropertyDescriptor TPHPropDesc, string TPHDescrValue)
        {
            int count = 0;
            EntityDescriptor principalEntity = _selectedEntityNode.Entity as EntityDescriptor;
            // principalEntity.InternalRelations must be non-null here, since
            // CheckRelationEntityExist iterates it.
            EntityDescriptor dependentEntity = CheckRelationEntityExist(principalEntity.InternalRelations, dependentEntityName, ref count);

            if (dependentEntity == null)
            {
                dependentEntity = Helper.NewEntity(dependentEntityName, strategy, baseEntity, TPHPropDesc, TPHDescrValue, (BizDescriptor)this._selectedEntity.BizDescriptor);
                // The new entity joins the internal, external and relation-panel lists so the
                // dialogs and the relation panel can offer it.
                _internalEntityList.Add(dependentEntity);
                _externalEntityList.Add(dependentEntity);
                _relationPropertyInfoViewModel.AvailableDependantEntities.Add(dependentEntity);
                _relationPropertyInfoViewModel.AvailableDependantEntitiesName.Add(new EntityBizName()
                {
                    BizName = principalEntity.BizDescriptor.BizName,
                    Entity = dependentEntity,
                    EntityName = dependentEntity.EntityName,
                    Type = RelationPropertyInfoViewModel.Relation_Type.Internal
                });
                //Create the principal properties
                foreach (PropertyDescriptor prop in principalEntity.Properties.Where<PropertyDescriptor>(P => P.IsKey).OrderBy(P => P.Order))
                {
                    // Each principal key property, taken in Order, becomes a mandatory,
                    // non-nullable key in the dependent, mapped to a table named after the
                    // dependent.
                    PropertyDescriptor newProperty = new PropertyDescriptor();
                    CopyProperty(prop, newProperty, dependentEntityName, true);
                    dependentEntity.Properties.Add(newProperty);
                }
            }
            RelationDescriptor newRelation = principalEntity.AddInternalEntity(dependentEntity, "Principal", "Parent");
            //se esiste già una relazione con un entità con lo stsso nome allora aggiungiamo un suffisso al nome della nuova relazione
            if (count > 0)
            {
                // Example: with one existing relation to the same dependent, count is 1 and the
                // name gains the suffix _1; with two it gains _2.
                newRelation.RelationName = string.Format("{0}_{1}", newRelation.RelationName, count);
            }
            // The navigation name is the node label in the tree, so it starts equal to the final
            // relation name.
            newRelation.PrincipalNavigationPropertyName = newRelation.RelationName;
            return newRelation;
        }

        /// <summary>
        /// Counts relations whose dependent name matches entityName, ignoring case and surrounding
        /// spaces, and returns the dependent of the last match, or null with relCount unchanged.
        /// Dependents without a name are skipped. Example: dependents Line, " line" and Item with
        /// the name LINE give relCount 2 and the second relation's dependent.
        /// </summary>
        private EntityDescriptor CheckRelationEntityExist(RelationDescriptorCollection relationCollection, string entityName, ref int relCount)
        {
            EntityDescriptor returnEntity = null;
            foreach (IRelationDescriptor es in relationCollection)
            {
                if (!string.IsNullOrEmpty(es.DependentEntityDescriptor.EntityName) && es.DependentEntityDescriptor.EntityName.ToLower().Trim().Equals(entityName.ToLower().Trim()))
                {
                    returnEntity = es.DependentEntityDescriptor as EntityDescriptor;
                    relCount++;
                }
            }
            return returnEntity;
        }
        /// <summary>
        /// Copies a property's descriptive settings, forces Mandatory to true and builds a new DB
        /// mapping: isKey sets both key flags and makes the column non-nullable, and tableName
        /// replaces the original table. Type and field name come from the original, so its
        /// PropertyDBMapDescriptor must be non-null.
        /// </summary>
        private void CopyProperty(PropertyDescriptor originalProperty, PropertyDescriptor destProperty, string tableName, bool isKey)
        {
            destProperty.ConcurencyStrategy = originalProperty.ConcurencyStrategy;
            destProperty.DefaultValue = originalProperty.DefaultValue;
            destProperty.Descriptions = originalProperty.Descriptions;
            destProperty.GetModifier = originalProperty.GetModifier;
            destProperty.IsDescription = originalProperty.IsDescription;
            destProperty.IsKey = isKey;
            destProperty.Mandatory = true;
            // A separate mapping object, so later changes to the copy's DB settings leave the
            // original's mapping object untouched.
            destProperty.PropertyDBMapDescriptor = new PropertyDBMapDescriptor()
            {
                AllowDBNull = !isKey,
                DbTypeName = originalProperty.PropertyDBMapDescriptor.DbTypeName,
                FieldName = originalProperty.PropertyDBMapDescriptor.FieldName,
                IsDbKey = isKey,
                TableName = tableName
            };
            destProperty.PropertyDomainInfo = originalProperty.PropertyDomainInfo;
            destProperty.PropertyName = originalProperty.PropertyName;
            destProperty.SetModifier = originalProperty.SetModifier;
        }
        /// <summary>
        /// Adds a property from a template to SelectedEntity, adjusts its key and mapping, rebuilds
        /// the tree and selects the new property node.
        /// </summary>
        public void NewProperty(string selectedTemplate, string propertyName)
        {
            PropertyDescriptor newProperty = ((EntityDescriptor)SelectedEntity).AddProperty(selectedTemplate, propertyName);
            // A key property from the template is also marked as a DB key.
            if (newProperty.IsKey) newProperty.PropertyDBMapDescriptor.IsDbKey = true;
            // For a TPH entity with a base class name, the property is forced to be non-key and
            // nullable, and below it is mapped to the table named by the base class. Example: base
            // class name B gives AllowDBNull true, IsKey false and TableName B.
            if (SelectedEntity.HierarchyType == HierarchyType.TPH && !string.IsNullOrEmpty(SelectedEntity.TypeInfoDescriptor.BaseClassName))
            {
                newProperty.PropertyDBMapDescriptor.AllowDBNull = true;
                newProperty.PropertyDBMapDescriptor.IsDbKey = false;
                newProperty.IsKey = false;
            }
            //Se la proprietà appena creata é di una entitá con tph, gli va passato il nome della tabella base
            if (((EntityDescriptor)SelectedEntity).HierarchyType == HierarchyType.TPH && !string.IsNullOrEmpty(((EntityDescriptor)SelectedEntity).TypeInfoDescriptor.BaseClassName))
                newProperty.PropertyDBMapDescriptor.TableName = ((EntityDescriptor)SelectedEntity).TypeInfoDescriptor.BaseClassName;


            // Clears the empty and relation panels; selecting the new node below loads the
            // property panel.
            _emptyPropertyInfoViewModel.Message = string.Empty;
            _relationPropertyInfoViewModel.RelationDescriptor = null;

            BuildTree();
            OnPropertyChanged("BizPropertiesTree");


            // The new node is found by reference to the new descriptor.
            TreeSelectedItem = _bizPropertiesTree.First(node => node.Entity as PropertyDescriptor == newProperty);
        }

        /// <summary>
        /// TreeSelectedItem must be non-null, since its type is read before any check. Entity nodes
        /// are not handled here.
        /// </summary>
        public void DeleteSelectedEntityPropertyRelation()
        {
            switch (this.TreeSelectedItem.NodeType)
            {
                case EntityTreeNodeType.EntityProperty:
                    this.DeleteSelectedProperty();
                    break;

                case EntityTreeNodeType.EntityInternalRelation:
                    this.DeleteSelectedInternalRelation();
                    break;

                case EntityTreeNodeType.EntityExternalRelation:
                    this.DeleteSelectedExternalRelation();
                    break;

                default:
                    break;
            }
        }

        /// <summary>
        /// Removes the selected property from the owning entity after confirmation, then rebuilds
        /// and selects the owning entity's node. The owner comes from _selectedEntityNode, set when
        /// this property node was selected.
        /// </summary>
        private void DeleteSelectedProperty()
        {
            if (this.TreeSelectedItem != null)
            {
                EntityDescriptor _entityDescriptor = _selectedEntityNode.Entity as EntityDescriptor;

                string msg = (!string.IsNullOrEmpty(TreeSelectedItem.Name)) ?
                       string.Format(Strings.EntDetVM_DelNorPropMsgBox_Msg, TreeSelectedItem.Name) :
                       string.Format(Strings.EntDetVM_DelPropMsgBox_head);

                if (MessageBox.Show(msg, Strings.MsgBoxWarning_Head, MessageBoxButton.YesNo, MessageBoxImage.Question) == MessageBoxResult.Yes)
                {
                    _entityDescriptor.Properties.Remove((PropertyDescriptor)TreeSelectedItem.Entity);
                    BuildTree();
                    OnPropertyChanged("BizPropertiesTree");
                    this.TreeSelectedItem = _bizPropertiesTree.First(node => node.Entity as IEntityDescriptor == _entityDescriptor);
                }
            }
        }
        /// <summary>
        /// Counts the owning entity's relations to the same dependent name before removing one, so
        /// the dependent leaves _internalEntityList only when this was its last such relation.
        /// Example: two relations to Line give count 2, and Line stays listed.
        /// </summary>
        private void DeleteSelectedInternalRelation()
        {
            if (this.TreeSelectedItem != null)
            {
                EntityDescriptor _entityDescriptor = _selectedEntityNode.Entity as EntityDescriptor;

                string msg = (!string.IsNullOrEmpty(TreeSelectedItem.Name)) ?
                       string.Format(Strings.EntDetVM_DelIntRelMsgBox_Msg, TreeSelectedItem.Name) :
                       string.Format(Strings.EntDetVM_DelIntRelMsgBox_Head);

                if (MessageBox.Show(msg, Strings.MsgBoxWarning_Head, MessageBoxButton.YesNo, MessageBoxImage.Question) == MessageBoxResult.Yes)
                {
                    int count = 0;
                    EntityDescriptor dependentEntity = CheckRelationEntityExist(_entityDescriptor.InternalRelations, ((RelationDescriptor)TreeSelectedItem.Entity).DependentEntityDescriptor.EntityName, ref count);
                    _entityDescriptor.InternalRelations.Remove((RelationDescriptor)TreeSelectedItem.Entity);
                    _bizPropertiesTree.Remove(TreeSelectedItem);
                    // se il numero di occorrenze dell'entità è minore di uno allora l'entità viene eliminata anche dalla view
                    if (count <= 1 && dependentEntity != null)
                    {
                        _internalEntityList.Remove(dependentEntity);
                    }
                    OnPropertyChanged("BizPropertiesTree");
                    BuildTree();
                    // The owning entity is reselected by reference in the rebuilt tree.
                    this.TreeSelectedItem = _bizPropertiesTree.First(node => node.Entity as IEntityDescriptor == _entityDescriptor);
                }
            }
        }
        /// <summary>
        /// After a first confirmation, offers a second one for the relation's non-key association
        /// properties that no other external relation of the owning entity uses. Those properties
        /// are removed from the principal entity only on a second yes; the relation itself is
        /// removed after the first yes either way.
        /// </summary>
        private void DeleteSelectedExternalRelation()
        {
            if (this.TreeSelectedItem != null)
            {
                EntityDescriptor _entityDescriptor = _selectedEntityNode.Entity as EntityDescriptor;

                string msg = (!string.IsNullOrEmpty(TreeSelectedItem.Name)) ?
                       string.Format(Strings.EntDetVM_DelExtRelMsgBox_Msg, TreeSelectedItem.Name) :
                       string.Format(Strings.EntDetVM_DelExtRelMsgBox_Head);

                if (MessageBox.Show(msg, Strings.MsgBoxWarning_Head, MessageBoxButton.YesNo, MessageBoxImage.Question) == MessageBoxResult.Yes)
                {
                    RelationDescriptor relationToRemove = ((RelationDescriptor)TreeSelectedItem.Entity);
                    if (relationToRemove.PrincipalAssociationProperties.Count > 0)
                    {
                        msg = BuildPropertyRelationDeleteMsg(relationToRemove);
                        // An empty message means every association property is a key or shared, so
                        // nothing is offered for removal.
                        if (!msg.Equals(string.Empty))
                        {
                            if (MessageBox.Show(msg, Strings.MsgBoxWarning_Head, MessageBoxButton.YesNo, MessageBoxImage.Question) == MessageBoxResult.Yes)
                            {
                                foreach (PropertyDescriptor propToRemove in relationToRemove.PrincipalAssociationProperties)
                                {
                                    // The same test as BuildPropertyRelationDeleteMsg, so the
                                    // properties removed are those that were listed.
                                    if (!propToRemove.IsKey && CheckInOtherRelations(relationToRemove, propToRemove))
                                    {
                                        relationToRemove.PrincipalEntityDescriptor.Properties.Remove(propToRemove);
                                    }
                                }

                            }
                        }
                    }
                    _entityDescriptor.ExternalRelations.Remove(relationToRemove);

                    BuildTree();
                    OnPropertyChanged("BizPropertiesTree");
                    this.TreeSelectedItem = _bizPropertiesTree.First(node => node.Entity as IEntityDescriptor == _entityDescriptor);
                }
            }
        }

        /// <summary>
        /// Lists the non-key association properties that no other external relation of the owning
        /// entity uses, one per line, and names the principal entity; returns an empty string when
        /// there are none.
        /// </summary>
        private string BuildPropertyRelationDeleteMsg(RelationDescriptor relationToDelete)
        {
            string msg = "Eliminare le proprietà: \n";
            bool deletedProperty = false;
            foreach (PropertyDescriptor prop in relationToDelete.PrincipalAssociationProperties)
            {
                if (!prop.IsKey && CheckInOtherRelations(relationToDelete, prop))
                {
                    msg = msg + prop.PropertyName + "\n";
                    deletedProperty = true;
                }
            }
            if (deletedProperty)
            {
                return msg + "dalla entità " + relationToDelete.PrincipalEntityDescriptor.EntityName + "?";
            }
            else
                return string.Empty;
        }

        /// <summary>
        /// Returns true when propToCheck is used by no external relation of the owning entity other
        /// than relationToRemove, and false as soon as one uses it; equality is by Equals. Example:
        /// a property shared with a second external relation gives false and is kept.
        /// </summary>
        private bool CheckInOtherRelations(RelationDescriptor relationToRemove, PropertyDescriptor propToCheck)
        {
            EntityDescriptor _entityDescriptor = _selectedEntityNode.Entity as EntityDescriptor;
            foreach (RelationDescriptor relation in _entityDescriptor.ExternalRelations)
            {
                if (!relation.Equals(relationToRemove))
                {
                    foreach (PropertyDescriptor prop in relation.PrincipalAssociationProperties)
                    {
                        if (prop.Equals(propToCheck))
                        {
                            return false;
                        }
                    }
                }
            }
            return true;
        }
        

        /// <summary>
        /// Builds an external relation from the owning entity to dependentEntity. Each dependent
        /// key property, in Order, is matched by name in the principal or copied into it as a
        /// non-key, nullable column of a table named after the principal; the matched or copied
        /// properties form the association.
        /// </summary>
        private IRelationDescriptor NewExtRelation(EntityDescriptor dependentEntity)
        {
            EntityDescriptor principalEntity = _selectedEntityNode.Entity as EntityDescriptor;
            PropertyDescriptorCollection propertyCollection = new PropertyDescriptorCollection();

            foreach (PropertyDescriptor prop in dependentEntity.Properties.Where<PropertyDescriptor>(P => P.IsKey).OrderBy(P => P.Order))
            {
                PropertyDescriptor principalProperty = FindPropertyByName(prop.PropertyName, principalEntity);
                if (principalProperty == null)
                {
                    principalProperty = new PropertyDescriptor();
                    CopyProperty(prop, principalProperty, principalEntity.EntityName,false);
                    principalEntity.Properties.Add(principalProperty);
                }
                propertyCollection.Add(principalProperty);
            }
            int count = 0;
            EntityDescriptor dependentEntityFinded = CheckRelationEntityExist(principalEntity.ExternalRelations, dependentEntity.EntityName, ref count);
            string relationName;
            // Example: dependent Customer and principal Order give Customer_Order; with one
            // existing external relation to a Customer, Customer_Order_1.
            if (count > 0)
                relationName = string.Format("{0}_{1}_{2}", dependentEntity.EntityName, principalEntity.EntityName, count);
            else
                relationName = string.Format("{0}_{1}", dependentEntity.EntityName, principalEntity.EntityName);


            IRelationDescriptor newRelation = principalEntity.AddExternalEntity(dependentEntity, relationName, relationName, propertyCollection);
            newRelation.DependentMultiplicity = "*";
            newRelation.PrincipalMultiplicity = "01";
            // The navigation name is the tree label, so it starts as the relation name.
            newRelation.PrincipalNavigationPropertyName = relationName;
            return newRelation;
        }

        /// <summary>
        /// Returns the first property whose name matches ignoring case and surrounding spaces, or
        /// null; both names must be non-null.
        /// </summary>
        private PropertyDescriptor FindPropertyByName(string propertyToFind, EntityDescriptor entityDescriptor)
        {
            foreach (PropertyDescriptor property in entityDescriptor.Properties)
            {
                if (property.PropertyName.ToLower().Trim().Equals(propertyToFind.ToLower().Trim()))
                {
                    return property;
                }
            }
            return null;
        }

        /// <summary>
        /// Makes sure the owning entity of the selection is in the list, matching by name and, when
        /// the owner has a biz, by biz name. It then adopts the caller's list itself as
        /// _externalEntityList, so later additions here also appear in the caller's list.
        /// </summary>
        public void ManageEntityListForNewExternalRelation(List<EntityDescriptor> externalEntityList)
        {
            EntityDescriptor _entityDescriptor = _selectedEntityNode.Entity as EntityDescriptor;
            // When the owner has a biz, every listed entity with the same name must have one too,
            // since its BizName is read.
            if (externalEntityList.FirstOrDefault(X => X.EntityName == _entityDescriptor.EntityName && (_entityDescriptor.BizDescriptor == null || X.BizDescriptor.BizName == _entityDescriptor.BizDescriptor.BizName)) == null)
            {
                externalEntityList.Add(_entityDescriptor);
            }
            this._externalEntityList = externalEntityList;
        }

        #region NewEntityCommand
        private DelegateCommand _newEntityCommand;
        /// <summary>
        /// Created on first access and then reused, so every read returns the same instance; the
        /// other commands follow the same pattern.
        /// </summary>
        public DelegateCommand NewEntityCommand
        {
            get
            {
                if (_newEntityCommand == null)
                    _newEntityCommand = new DelegateCommand(NewEntityCommandExecuted, NewEntityCommandCanExecuted);
                return _newEntityCommand;
            }
        }
        /// <summary>
        /// Allowed for an entity with no hierarchy, or a TPH entity without a base class name; a
        /// TPH entity with a base class, or any other hierarchy type, cannot get a new derived
        /// entity.
        /// </summary>
        public bool NewEntityCommandCanExecuted()
        {
            if (SelectedEntity == null) return false;
            return (SelectedEntity != null &&
                (
                (SelectedEntity.HierarchyType == HierarchyType.TPH && string.IsNullOrEmpty(SelectedEntity.TypeInfoDescriptor.BaseClassName))
                || (SelectedEntity.HierarchyType == HierarchyType.None)
                )
                );
        }
        /// <summary>
        /// Opens the entity selector with a copy of the external list and the selected entity; its
        /// OK and Cancel events call the same methods as the dialog commands.
        /// </summary>
        public void NewEntityCommandExecuted()
        {
            DialogContentViewModel = new EntitySelectorViewModel(new ObservableCollection<IEntityDescriptor>(_externalEntityList), (EntityDescriptor)SelectedEntity);
            (DialogContentViewModel as EntitySelectorViewModel).OnCommandOkEvent += DialogContentViewModel_OKCommand;
            (DialogContentViewModel as EntitySelectorViewModel).OnCommandCancelEvent += DialogContentViewModel_CancelCommand;
        }
        #endregion

        #region DeleteNodeCommand
        private DelegateCommand _deleteNodeCommand;
        public DelegateCommand DeleteNodeCommand
        {
            get
            {
                if (_deleteNodeCommand == null)
                    _deleteNodeCommand = new DelegateCommand(DeleteNodeCommandExecuted, DeleteNodeCommandCanExecuted);
                return _deleteNodeCommand;
            }
        }
        /// <summary>
        /// Needs a loaded biz with a root entity and a deletable node selected.
        /// </summary>
        public bool DeleteNodeCommandCanExecuted()
        {
            return BizDescriptor != null && BizDescriptor.EntityRoot != null && (CanDeleteNode()); ;
        }

        /// <summary>
        /// Only non-root entity, relation and property nodes are deletable; no selection, the biz
        /// node, the root entity and group or empty nodes give false.
        /// </summary>
        private bool CanDeleteNode()
        {
            bool _returnBool = false;
            if (this.TreeSelectedItem != null)
            {
                switch (TreeSelectedItem.NodeType)
                {
                    case EntityTreeNodeType.Entity:
                    case EntityTreeNodeType.EntityInternalRelation:
                    case EntityTreeNodeType.EntityExternalRelation:
                    case EntityTreeNodeType.EntityProperty:
                        _returnBool = true;
                        break;
                    default:
                        break;
                }
                return _returnBool;
            }
            return _returnBool;
        }

        /// <summary>
        /// Same dispatch as DeleteSelectedEntityPropertyRelation plus entity nodes, which delete
        /// through SelectedEntity, set when that node was selected.
        /// </summary>
        public void DeleteNodeCommandExecuted()
        {
            switch (TreeSelectedItem.NodeType)
            {
                case EntityTreeNodeType.EntityProperty:
                    DeleteSelectedProperty();
                    break;
                case EntityTreeNodeType.EntityInternalRelation:
                    this.DeleteSelectedInternalRelation();
                    break;
                case EntityTreeNodeType.EntityExternalRelation:
                    this.DeleteSelectedExternalRelation();
                    break;
                case EntityTreeNodeType.Entity:
                    this.DeleteSelectedEntity();
                    break;
            }
        }
        #endregion

        #region NewPropertyCommand
        private DelegateCommand _newPropertyCommand;
        public DelegateCommand NewPropertyCommand
        {
            get
            {
                if (_newPropertyCommand == null)
                    _newPropertyCommand = new DelegateCommand(NewPropertyCommandExecuted, NewPropertyCommandCanExecuted);
                return _newPropertyCommand;
            }
        }
        /// <summary>
        /// Decided by the selected node's NewPropertyButtonVisibility, on top of a loaded biz and a
        /// selected entity.
        /// </summary>
        public bool NewPropertyCommandCanExecuted()
        {
            return (this.BizDescriptor != null && this.BizDescriptor.EntityRoot != null && this.SelectedEntity != null && this.TreeSelectedItem != null && TreeSelectedItem.NewPropertyButtonVisibility == Visibility.Visible);
        }
        public void NewPropertyCommandExecuted()
        {
            // The base entity passed along is the external entity named by SelectedEntity's base
            // class name, or null when none matches. A selection-done event confirms like OK.
            DialogContentViewModel = new NewPropertyViewModel(this.SelectedEntity, _externalEntityList.FirstOrDefault(X => X.EntityName == SelectedEntity.TypeInfoDescriptor.BaseClassName));
            (DialogContentViewModel as NewPropertyViewModel).OnCommandCancelEvent += DialogContentViewModel_CancelCommand;
            (DialogContentViewModel as NewPropertyViewModel).OnCommandOkEvent += DialogContentViewModel_OKCommand;
            (DialogContentViewModel as NewPropertyViewModel).OnSelectionDoneEvent += DialogContentViewModel_OKCommand;
        }
        #endregion

        #region NewInternalRelationCommand
        private DelegateCommand _newInternalRelationCommand;
        public DelegateCommand NewInternalRelationCommand
        {
            get
            {
                if (_newInternalRelationCommand == null)
                    _newInternalRelationCommand = new DelegateCommand(NewInternalRelationCommandExecuted, NewInternalRelationCommandCanExecuted);
                return _newInternalRelationCommand;
            }
        }
        public bool NewInternalRelationCommandCanExecuted()
        {
            // Decided by the selected node's NewInternalRelationButtonVisibility, on top of a
            // loaded biz and a selected entity.
            return (this.BizDescriptor != null && this.BizDescriptor.EntityRoot != null && this.SelectedEntity != null && this.TreeSelectedItem != null && TreeSelectedItem.NewInternalRelationButtonVisibility == Visibility.Visible);
        }
        public void NewInternalRelationCommandExecuted()
        {
            // The dialog gets its own copy of the external list, so changes to that collection
            // leave _externalEntityList as it is.
            DialogContentViewModel = new NewInternalRelationViewModel(new ObservableCollection<IEntityDescriptor>(_externalEntityList));
            (DialogContentViewModel as NewInternalRelationViewModel).OnCommandOkEvent += DialogContentViewModel_OKCommand;
            (DialogContentViewModel as NewInternalRelationViewModel).OnCommandCancelEvent += DialogContentViewModel_CancelCommand;
        }

        void DialogContentViewModel_CancelCommand(object sender, EventArgs e)
        {
            // Routes a dialog's own Cancel event to the same method as DialogCancelCommand.
            DialogCancelCommandExecuted();
        }

        void DialogContentViewModel_OKCommand(object sender, EventArgs e)
        {
            // Routes a dialog's OK or selection event to DialogOKCommandExecuted, which dispatches
            // on the dialog type.
            DialogOKCommandExecuted();
        }
        #endregion

        #region NewExternalRelationCommand
        private DelegateCommand _newExternalRelationCommand;
        public DelegateCommand NewExternalRelationCommand
        {
            get
            {
                if (_newExternalRelationCommand == null)
                    _newExternalRelationCommand = new DelegateCommand(NewExternalRelationCommandExecuted, NewExternalRelationCommandCanExecuted);
                return _newExternalRelationCommand;
            }
        }
        public bool NewExternalRelationCommandCanExecuted()
        {
            // Decided by the selected node's NewExternalRelationButtonVisibility, on top of a
            // loaded biz and a selected entity.
            return (this.BizDescriptor != null && this.BizDescriptor.EntityRoot != null && this.SelectedEntity != null && this.TreeSelectedItem != null && TreeSelectedItem.NewExternalRelationButtonVisibility == Visibility.Visible);
        }
        public void NewExternalRelationCommandExecuted()
        {
            if (NewExternalRelationRequested != null) NewExternalRelationRequested(this, new EventArgs());
            // Unlike the other dialogs, this one receives _externalEntityList itself rather than a
            // copy, after any handler of the event above has had the chance to replace it.
            DialogContentViewModel = new NewExternalRelationViewModel(_externalEntityList);

            (DialogContentViewModel as NewExternalRelationViewModel).OnCommandOkEvent += DialogContentViewModel_OKCommand;
            (DialogContentViewModel as NewExternalRelationViewModel).OnCommandCancelEvent += DialogContentViewModel_CancelCommand;
            (DialogContentViewModel as NewExternalRelationViewModel).OnSelectionDoneEvent += DialogContentViewModel_OKCommand;
        }
        #endregion

        #region DialogContentViewModel
        private BaseViewModel _dialogContentViewModel;
        /// <summary>
        /// Holds the current dialog's view model; cancelling clears it, and OK clears it too unless
        /// the property dialog is incomplete.
        /// </summary>
        public BaseViewModel DialogContentViewModel
        {
            get { return _dialogContentViewModel; }
            set
            {
                _dialogContentViewModel = value;
                OnPropertyChanged("DialogContentViewModel");
            }
        }
        #endregion

        #region DialogCancelCommand
        private DelegateCommand _dialogCancelCommand;
        public DelegateCommand DialogCancelCommand
        {
            get
            {
                if (_dialogCancelCommand == null)
                    _dialogCancelCommand = new DelegateCommand(DialogCancelCommandExecuted, DialogCancelCommandCanExecuted);
                return _dialogCancelCommand;
            }
        }
        public bool DialogCancelCommandCanExecuted()
        {
            // Cancel is always allowed.
            return true;
        }
        public void DialogCancelCommandExecuted()
        {
            // Drops the dialog without applying anything.
            DialogContentViewModel = null;
        }

        #endregion

        #region DialogOKCommand
        private DelegateCommand _dialogOKCommand;
        public DelegateCommand DialogOKCommand
        {
            get
            {
                if (_dialogOKCommand == null)
                    _dialogOKCommand = new DelegateCommand(DialogOKCommandExecuted, DialogOKCommandCanExecuted);
                return _dialogOKCommand;
            }
        }
        public bool DialogOKCommandCanExecuted()
        {
            // Selector dialogs decide through CanConfirm; every other dialog, and no dialog at
            // all, allows OK.
            bool result = true;
            if (DialogContentViewModel is SelectorEventsViewModel)
                result = (DialogContentViewModel as SelectorEventsViewModel).CanConfirm();

            return result;
        }
        public void DialogOKCommandExecuted()
        {
            // A property dialog without a template or name stays open; every other case closes the
            // dialog, even when NewRelation created nothing.
            bool _bClearDialogContentViewModel = true;
            if (DialogContentViewModel is NewInternalRelationViewModel || DialogContentViewModel is NewExternalRelationViewModel)
            {
                NewRelation(DialogContentViewModel);
            }
            else if (DialogContentViewModel is NewPropertyViewModel)
            {
                if ((DialogContentViewModel as NewPropertyViewModel).SelectedTemplate != null && !string.IsNullOrEmpty((DialogContentViewModel as NewPropertyViewModel).PropertyName))
                {
                    NewProperty((DialogContentViewModel as NewPropertyViewModel).SelectedTemplate.TemplateCode, (DialogContentViewModel as NewPropertyViewModel).PropertyName);
                }
                else
                    _bClearDialogContentViewModel = false;
            }
            else if (DialogContentViewModel is EntitySelectorViewModel)
            {
                // The new entity belongs to this biz and becomes a derived entity of
                // SelectedEntity.
                EntityDescriptor entityDescriptor = Helper.NewEntity((DialogContentViewModel as EntitySelectorViewModel).EntityName, (DialogContentViewModel as EntitySelectorViewModel).HierarchyType, (DialogContentViewModel as EntitySelectorViewModel).BaseEntity, (DialogContentViewModel as EntitySelectorViewModel).TPHPropertyDescriptor, (DialogContentViewModel as EntitySelectorViewModel).TPHDiscriminatorValue, (BizDescriptor)this._bizDescriptor);
                NewDerivedEntity(entityDescriptor);
                // Raised with a null sender after the tree already shows and selects the new
                // entity.
                if (DerivedEntityInserted != null)
                {
                    DerivedEntityInserted(null, new NewEntityEventArgs(entityDescriptor));
                }

            }
            if (_bClearDialogContentViewModel)
            {
                DialogContentViewModel = null;
            }
        }
        #endregion


        /// <summary>
        /// Raised with a null sender when the entity selector dialog adds a derived entity.
        /// </summary>
        public event EntityInsertedEventHandler DerivedEntityInserted;
        /// <summary>
        /// Raised with a null sender after an internal relation is created; the argument carries
        /// its dependent entity.
        /// </summary>
        public event EntityInsertedEventHandler EntityInserted;

        /// <summary>
        /// Shared signature of both insertion events; NewEntityEventArgs carries the entity
        /// concerned.
        /// </summary>
        public delegate void EntityInsertedEventHandler(object sender, NewEntityEventArgs e);
    }
}
