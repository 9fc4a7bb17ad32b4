using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Threading.Tasks;
using System.Windows;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.Tools.Controls.SelectorView;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using EvreRia.AlyCE.DescriptorsConfigurator.Validators;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    /// <summary>
    /// The component tree of the editor: the group list, its component groups, their components
    /// and the business descriptors of each component, read from the descriptor provider. A
    /// component's descriptors are read when the component is opened, a descriptor when it is
    /// selected. The selected node's detail panel is <see cref="ContentViewModel"/>; a descriptor
    /// opens in an <see cref="EntitiesViewModel"/>, whose changes must be saved or dropped before
    /// another node can be selected.
    /// </summary>
    public class ComponentGroupTreeViewModel : BaseViewModel
    {
        public delegate void SelectNodeEventHandler(object sender, SelectNodeEventArgs e);

        public event EventHandler ExpandNode;
        public event EventHandler CollapseNode;
        public event SelectNodeEventHandler SelectNode;

        private readonly IDescriptorProvider _provider;
        private readonly ObservableCollection<EntitiesTreeNode> _treeNodes = new ObservableCollection<EntitiesTreeNode>();
        private readonly HashSet<int> _loadedComponents = new HashSet<int>();
        private EntitiesTreeNode _selectedNode;
        private object _contentViewModel;
        private object _dialogContentViewModel;
        private bool _contentModified;
        private int _nextId;
        private DelegateCommand _saveItemCommand;
        private DelegateCommand _deleteItemCommand;
        private DelegateCommand _reloadItemCommand;
        private DelegateCommand _newBizCommand;
        private DelegateCommand _dialogOKCommand;
        private DelegateCommand _dialogCancelCommand;

        public ComponentGroupTreeViewModel()
            : this(DescriptorProvider.Instance)
        {
        }

        public ComponentGroupTreeViewModel(IDescriptorProvider provider)
        {
            _provider = provider;
        }

        #region Properties

        /// <summary>The nodes of the tree, each with its parent's ID (the root has 0).</summary>
        public ObservableCollection<EntitiesTreeNode> TreeNodes
        {
            get { return _treeNodes; }
        }

        public EntitiesTreeNode SelectedNode
        {
            get { return _selectedNode; }
            set { _selectedNode = value; OnPropertyChanged("SelectedNode"); }
        }

        /// <summary>Detail panel of the selected node.</summary>
        public object ContentViewModel
        {
            get { return _contentViewModel; }
            set { _contentViewModel = value; OnPropertyChanged("ContentViewModel"); }
        }

        public object DialogContentViewModel
        {
            get { return _dialogContentViewModel; }
            set { _dialogContentViewModel = value; OnPropertyChanged("DialogContentViewModel"); }
        }

        /// <summary>True while the shown descriptor holds changes that are not saved.</summary>
        public bool IsContentModified
        {
            get { return _contentModified; }
        }

        #endregion

        #region Loading

        /// <summary>Reads the group list and the components of every group.</summary>
        public async Task Initialize()
        {
            try
            {
                SetLoading(Strings.ComponentGroupTreeViewModel_SetLoading_Msg);
                LoadTree();
                ResetLoading();
            }
            catch (Exception ex)
            {
                ResetLoading();
                SetError(ex.Message);
            }
        }

        /// <summary>Reads the tree and asks which business descriptor to open.</summary>
        public void InitializeToOpenBiz()
        {
            try
            {
                SetLoading(Strings.ComponentGroupTreeViewModel_SetLoading_Msg);
                LoadTree();
                ResetLoading();

                var selector = new BizSelectorViewModel(_provider);
                selector.OnCommandOkEvent += BizSelector_OK;
                selector.OnSelectionDoneEvent += BizSelector_OK;
                selector.OnCommandCancelEvent += (s, e) => DialogContentViewModel = null;
                DialogContentViewModel = selector;
            }
            catch (Exception ex)
            {
                ResetLoading();
                SetError(ex.Message);
            }
        }

        private void LoadTree()
        {
            _treeNodes.Clear();
            _loadedComponents.Clear();
            _nextId = 0;
            var root = AddNode(0, 0, null, null, EntityTreeNodeType.ComponentGroupListRoot);
            foreach (string group in _provider.GetGroupList())
            {
                var groupNode = AddNode(root.ID, root.ID, group, group, EntityTreeNodeType.ComponentGroup);
                foreach (string component in _provider.GetComponentList(group))
                    AddNode(groupNode.ID, groupNode.ID, component, component, EntityTreeNodeType.Component);
            }
            SelectedNode = root;
            OnPropertyChanged("TreeNodes");
        }

        private EntitiesTreeNode AddNode(int parentId, int parentEntityId, string name, object entity, EntityTreeNodeType type)
        {
            EntitiesTreeNode node = name == null
                ? new EntitiesTreeNode(++_nextId, parentId, parentEntityId, type)
                : new EntitiesTreeNode(++_nextId, parentId, parentEntityId, name, entity, type);
            _treeNodes.Add(node);
            return node;
        }

        /// <summary>Adds the business descriptors of a component once.</summary>
        private void LoadComponentBizs(EntitiesTreeNode componentNode)
        {
            if (!_loadedComponents.Add(componentNode.ID)) return;
            foreach (string biz in _provider.GetBizList(componentNode.Name))
                AddNode(componentNode.ID, componentNode.ID, biz, biz, EntityTreeNodeType.BizDescriptor);
        }

        private void BizSelector_OK(object sender, EventArgs e)
        {
            var selector = (BizSelectorViewModel)sender;
            string bizName = selector.SelectedProperty;
            DialogContentViewModel = null;
            if (string.IsNullOrEmpty(bizName)) return;

            var componentNode = _treeNodes.FirstOrDefault(n => n.NodeType == EntityTreeNodeType.Component
                                                               && n.Name == _provider.GetComponentFromBizName(bizName));
            if (componentNode == null)
            {
                SetError(Strings.ComponentGroupTreeViewModel_BizNotFound_Msg);
                return;
            }
            LoadComponentBizs(componentNode);
            var bizNode = _treeNodes.FirstOrDefault(n => n.ParentID == componentNode.ID && n.Name == bizName);
            if (bizNode == null)
            {
                SetError(Strings.ComponentGroupTreeViewModel_BizNotFound_Msg);
                return;
            }
            if (SelectNode != null) SelectNode(bizNode, new SelectNodeEventArgs(true));
            LoadContentViewModel(bizNode).Wait();
        }

        #endregion

        #region Selection

        /// <summary>
        /// True when the shown content may be left: nothing is unsaved, or the user agrees to drop
        /// the changes.
        /// </summary>
        public async Task<bool> CanLeaveNode(object node)
        {
            var entities = _contentViewModel as EntitiesViewModel;
            if (entities == null || !_contentModified) return true;
            string bizName = entities.BizDescriptor == null ? string.Empty : entities.BizDescriptor.BizName;
            return MessageBox.Show(string.Format(Strings.ComponentGroupTreeViewModel_ChangeNodeSel_ModifiedBiz_Msg, bizName),
                                   Strings.MsgBoxWarning_Head, MessageBoxButton.YesNo, MessageBoxImage.Question) == MessageBoxResult.Yes;
        }

        public async Task<bool> CanChangeNodeSelection(object oldNode, object newNode)
        {
            if (oldNode == null || ReferenceEquals(oldNode, newNode)) return true;
            return await CanLeaveNode(oldNode);
        }

        /// <summary>
        /// Shows the panel of a node: a message for the group list, the group or component
        /// descriptor, or the business descriptor (read when selected); a component's descriptors
        /// are added below it.
        /// </summary>
        public async Task LoadContentViewModel(object node)
        {
            var treeNode = node as EntitiesTreeNode;
            SelectedNode = treeNode;
            _contentModified = false;
            if (treeNode == null)
            {
                ContentViewModel = null;
                return;
            }
            try
            {
                switch (treeNode.NodeType)
                {
                    case EntityTreeNodeType.ComponentGroupListRoot:
                        ContentViewModel = new EmptyPropertyInfoViewModel(Strings.ComponentGroupTreeViewModel_EmptyPanelComponentMsg);
                        break;
                    case EntityTreeNodeType.ComponentGroup:
                        SetLoading(Strings.ComponentGroupTreeViewModel_SetLoadCompGroup_Msg);
                        ContentViewModel = new ComponentGroupViewModel(_provider.GetComponentGroupDescriptor(treeNode.Name));
                        ResetLoading();
                        break;
                    case EntityTreeNodeType.Component:
                        SetLoading(Strings.ComponentGroupTreeViewModel_SetLoadComponent_Msg);
                        LoadComponentBizs(treeNode);
                        ContentViewModel = new ComponentDetailsViewModel(_provider.ReadComponentDescriptor(treeNode.Name));
                        ResetLoading();
                        if (ExpandNode != null) ExpandNode(treeNode, EventArgs.Empty);
                        break;
                    case EntityTreeNodeType.BizDescriptor:
                        SetLoading(Strings.ComponentGroupTreeViewModel_SetLoadBizDescritor_Msg);
                        var biz = treeNode.Entity as BizDescriptor ?? _provider.FindDescriptorsFromBizName(treeNode.Name) as BizDescriptor;
                        if (biz == null)
                        {
                            ResetLoading();
                            SetError(Strings.ComponentGroupTreeViewModel_BizNotFound_Msg);
                            ContentViewModel = null;
                            break;
                        }
                        treeNode.Entity = biz;
                        ContentViewModel = OpenBiz(biz, treeNode.State == Node_State.New ? MainViewModel.Biz_State.New : MainViewModel.Biz_State.Load);
                        _contentModified = treeNode.State == Node_State.New;
                        ResetLoading();
                        break;
                    default:
                        ContentViewModel = null;
                        break;
                }
            }
            catch (Exception ex)
            {
                ResetLoading();
                SetError(ex.Message);
            }
        }

        /// <summary>
        /// The entities view of a descriptor: the descriptor's own entities, and every known entity
        /// as a target of external relations.
        /// </summary>
        private EntitiesViewModel OpenBiz(BizDescriptor biz, MainViewModel.Biz_State state)
        {
            var external = new List<EntityDescriptor>();
            SetLoading(Strings.ComponentGroupTreeViewModel_SetLoad_LoadEnts_Msg);
            foreach (var entity in _provider.RetrieveEntityNames())
            {
                var e = entity as EntityDescriptor;
                if (e != null) external.Add(e);
            }
            ResetLoading();

            var entities = new EntitiesViewModel(biz, state);
            entities.InitEntitiesViewModel(external, new ObservableCollection<IEntityDescriptor>(BizEntities(biz)));
            entities.PropertyChanged += Entities_PropertyChanged;
            return entities;
        }

        /// <summary>The root entity and, depth first, the dependents of its internal relations.</summary>
        public static IEnumerable<IEntityDescriptor> BizEntities(IBizDescriptor biz)
        {
            var found = new List<IEntityDescriptor>();
            if (biz != null) CollectEntities(biz.EntityRoot, found);
            return found;
        }

        private static void CollectEntities(IEntityDescriptor entity, List<IEntityDescriptor> found)
        {
            if (entity == null || found.Contains(entity)) return;
            found.Add(entity);
            if (entity.InternalRelations != null)
                foreach (var relation in entity.InternalRelations)
                    CollectEntities(relation.DependentEntityDescriptor, found);
        }

        private void Entities_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "BizDescriptor" || e.PropertyName == "BizPropertiesTree")
            {
                _contentModified = true;
                OnPropertyChanged("IsContentModified");
            }
        }

        #endregion

        #region Node commands

        public DelegateCommand SaveItemCommand
        {
            get { return _saveItemCommand ?? (_saveItemCommand = new DelegateCommand(SaveItem, CanSaveItem)); }
        }

        public bool CanSaveItem()
        {
            return _selectedNode != null && _selectedNode.SaveItemButtonVisibility == Visibility.Visible
                   && _contentViewModel is EntitiesViewModel;
        }

        /// <summary>
        /// Validates the shown business descriptor; a failure is shown and keeps the changes
        /// pending, a valid descriptor is kept as the node's descriptor.
        /// </summary>
        public void SaveItem()
        {
            var entities = _contentViewModel as EntitiesViewModel;
            if (entities == null || entities.BizDescriptor == null) return;
            string message = BizDescriptorValidator.Check(entities.BizDescriptor);
            if (!string.IsNullOrEmpty(message))
            {
                SetError(string.Format(Strings.ComponentGroupTreeViewModel_SaveItemError_Msg, entities.BizDescriptor.BizName) + ": " + message);
                return;
            }
            ResetError();
            _selectedNode.Entity = entities.BizDescriptor;
            _selectedNode.Name = entities.BizDescriptor.BizName;
            _selectedNode.State = Node_State.Load;
            _contentModified = false;
            OnPropertyChanged("IsContentModified");
            MessageBox.Show(string.Format(Strings.ViewModel_Saved_Msg, entities.BizDescriptor.BizName), Strings.MsgBoxInfo_Head,
                            MessageBoxButton.OK, MessageBoxImage.Information);
        }

        public DelegateCommand DeleteItemCommand
        {
            get { return _deleteItemCommand ?? (_deleteItemCommand = new DelegateCommand(DeleteItem, CanDeleteItem)); }
        }

        public bool CanDeleteItem()
        {
            return _selectedNode != null && _selectedNode.NodeType == EntityTreeNodeType.BizDescriptor
                   && _selectedNode.DeleteItemButtonVisibility == Visibility.Visible;
        }

        /// <summary>Removes the selected descriptor node from the tree once the user agrees.</summary>
        public void DeleteItem()
        {
            var node = _selectedNode;
            if (MessageBox.Show(string.Format(Strings.ComponentGroupTreeViewModel_DeleteNode_Msg, node.Name), Strings.MsgBoxWarning_Head,
                                MessageBoxButton.YesNo, MessageBoxImage.Question) != MessageBoxResult.Yes)
                return;
            _treeNodes.Remove(node);
            var parent = _treeNodes.FirstOrDefault(n => n.ID == node.ParentID);
            _contentModified = false;
            ContentViewModel = null;
            if (parent != null && SelectNode != null) SelectNode(parent, new SelectNodeEventArgs(true));
            LoadContentViewModel(parent).Wait();
        }

        public DelegateCommand ReloadItemCommand
        {
            get { return _reloadItemCommand ?? (_reloadItemCommand = new DelegateCommand(ReloadItem, CanReloadItem)); }
        }

        public bool CanReloadItem()
        {
            return _selectedNode != null && _selectedNode.ReloadItemButtonVisibility == Visibility.Visible
                   && _selectedNode.State != Node_State.New;
        }

        /// <summary>Drops the node's descriptor and reads it again.</summary>
        public void ReloadItem()
        {
            SetLoading(string.Format(Strings.ComponentGroupTreeViewModel_ReloadNode, _selectedNode.Name));
            if (_selectedNode.NodeType == EntityTreeNodeType.BizDescriptor)
                _selectedNode.Entity = null;
            if (_selectedNode.NodeType == EntityTreeNodeType.Component)
            {
                foreach (var child in _treeNodes.Where(n => n.ParentID == _selectedNode.ID).ToList())
                    _treeNodes.Remove(child);
                _loadedComponents.Remove(_selectedNode.ID);
            }
            ResetLoading();
            LoadContentViewModel(_selectedNode).Wait();
        }

        public DelegateCommand NewBizCommand
        {
            get { return _newBizCommand ?? (_newBizCommand = new DelegateCommand(NewBiz, CanNewBiz)); }
        }

        public bool CanNewBiz()
        {
            return _selectedNode != null && _selectedNode.NewBizButtonVisibility == Visibility.Visible;
        }

        /// <summary>Asks for the name of a new business descriptor and of its root entity.</summary>
        public void NewBiz()
        {
            var entities = new ObservableCollection<IEntityDescriptor>(_provider.RetrieveEntityNames());
            DialogContentViewModel = new NewBizViewModel(entities);
        }

        public DelegateCommand DialogOKCommand
        {
            get { return _dialogOKCommand ?? (_dialogOKCommand = new DelegateCommand(DialogOKCommandExecuted, DialogOKCommandCanExecuted)); }
        }

        public bool DialogOKCommandCanExecuted()
        {
            var selector = DialogContentViewModel as SelectorEventsViewModel;
            return selector == null || selector.CanConfirm();
        }

        /// <summary>
        /// Confirms the open dialog: the descriptor selector opens the chosen descriptor, the new
        /// descriptor dialog adds the descriptor below the selected component.
        /// </summary>
        public void DialogOKCommandExecuted()
        {
            if (DialogContentViewModel is BizSelectorViewModel)
            {
                BizSelector_OK(DialogContentViewModel, EventArgs.Empty);
                return;
            }
            var newBiz = DialogContentViewModel as NewBizViewModel;
            if (newBiz == null) return;
            var componentNode = _selectedNode;
            if (_treeNodes.Any(n => n.ParentID == componentNode.ID && n.Name == newBiz.BizName))
            {
                SetError(Strings.ComponentGroupTreeViewModel_ExistsBiz_Msg);
                return;
            }
            DialogContentViewModel = null;
            LoadComponentBizs(componentNode);
            var node = AddNode(componentNode.ID, componentNode.ID, newBiz.BizName, NewBizDescriptor(newBiz, componentNode.Name), EntityTreeNodeType.BizDescriptor);
            node.State = Node_State.New;
            if (SelectNode != null) SelectNode(node, new SelectNodeEventArgs(true));
            LoadContentViewModel(node).Wait();
        }

        /// <summary>A descriptor of the component with a new root entity as the dialog describes it.</summary>
        public static BizDescriptor NewBizDescriptor(NewBizViewModel dialog, string componentName)
        {
            var biz = BizDescriptor.MakeDefaultDescriptor(dialog.BizName, componentName);
            biz.TypeInfoDescriptor = new TypeInfoDescriptor();
            biz.EntityRoot = Helpers.Helper.NewEntity(dialog.EntityName, dialog.HierarchyType, dialog.BaseEntity,
                                                      dialog.TPHPropertyDescriptor, dialog.TPHDiscriminatorValue, biz);
            return biz;
        }

        public DelegateCommand DialogCancelCommand
        {
            get { return _dialogCancelCommand ?? (_dialogCancelCommand = new DelegateCommand(() => DialogContentViewModel = null)); }
        }

        #endregion
    }

    /// <summary>Lists the business descriptors of every component to pick the one to open.</summary>
    public class BizSelectorViewModel : SelectorViewModel<string, List<string>>
    {
        public BizSelectorViewModel(IDescriptorProvider provider)
        {
            Columns = new ObservableCollection<GridColumnSV>();
            Columns.Add(new GridColumnSV("", Strings.BizSelectorVW_Header));
            var bizs = new List<string>();
            foreach (string component in provider.GetComponentList())
                bizs.AddRange(provider.GetBizList(component));
            bizs.Sort(StringComparer.OrdinalIgnoreCase);
            LoadedList = bizs;
        }
    }
}
