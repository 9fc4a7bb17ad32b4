using System;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.Environment
{
    /// <summary>
    /// The range item (range value collection) record: Open picks a collection of the descriptor
    /// provider, Create starts a new one; its values are listed under it in a tree, added and
    /// removed with the range value commands. Save checks the collection (a name, values with
    /// distinct codes, at most one default).
    /// </summary>
    public class RangeItemViewModel : EnvironmentBaseViewModel
    {
        private RangeValueCollectionDescriptor _rangeItem;
        private bool _isNew;
        private bool _modified;
        private object _dialogContentViewModel;
        private RangeItemTreeNode _selectedNode;
        private object _selectedContent;
        private int _nextId;
        private readonly ObservableCollection<RangeItemTreeNode> _treeNodes = new ObservableCollection<RangeItemTreeNode>();
        private DelegateCommand _newRangeValueCommand;
        private DelegateCommand _delRangeValueCommand;
        private DelegateCommand _dialogCancelCommand;

        #region Properties

        public RangeValueCollectionDescriptor RangeItem
        {
            get { return _rangeItem; }
        }

        public bool IsNew
        {
            get { return _isNew; }
        }

        public ObservableCollection<RangeItemTreeNode> TreeNodes
        {
            get { return _treeNodes; }
        }

        public RangeItemTreeNode SelectedNode
        {
            get { return _selectedNode; }
            set
            {
                _selectedNode = value;
                OnPropertyChanged("SelectedNode");
                if (value == null)
                    SelectedContent = null;
                else if (value.NodeType == RangeItemTreeNodeType.RangeItem)
                    SelectedContent = new RangeItemPropertiesViewModel(_rangeItem, _isNew);
                else
                    SelectedContent = value.RangeObject;
            }
        }

        /// <summary>The panel of the selected node: the collection's properties or a range value.</summary>
        public object SelectedContent
        {
            get { return _selectedContent; }
            private set { _selectedContent = value; OnPropertyChanged("SelectedContent"); }
        }

        public object DialogContentViewModel
        {
            get { return _dialogContentViewModel; }
            set { _dialogContentViewModel = value; OnPropertyChanged("DialogContentViewModel"); }
        }

        #endregion

        #region EnvironmentBaseViewModel

        /// <summary>Asks which range value collection to open.</summary>
        public override void Open()
        {
            var selector = new RangeItemSelectorViewModel();
            selector.OnCommandOkEvent += Selector_OK;
            selector.OnSelectionDoneEvent += Selector_OK;
            selector.OnCommandCancelEvent += (s, e) => DialogContentViewModel = null;
            DialogContentViewModel = selector;
        }

        /// <summary>Asks for the name of a new range value collection.</summary>
        public override void Create()
        {
            var dialog = new NewRangeItemViewModel();
            dialog.OnCommandOkEvent += (s, e) =>
            {
                DialogContentViewModel = null;
                NewRangeItem(dialog.Name);
            };
            dialog.OnCommandCancelEvent += (s, e) => DialogContentViewModel = null;
            DialogContentViewModel = dialog;
        }

        public override bool CanSave()
        {
            return _rangeItem != null;
        }

        public override void Save()
        {
            string error = Validate();
            if (error != null)
            {
                SetError(error);
                return;
            }
            ResetError();
            _isNew = false;
            _modified = false;
            OnPropertyChanged("IsNew");
            MessageBox.Show(string.Format(Strings.ViewModel_Saved_Msg, _rangeItem.RangeName), Strings.MsgBoxInfo_Head,
                            MessageBoxButton.OK, MessageBoxImage.Information);
        }

        public override bool CanDelete()
        {
            return _rangeItem != null && !_isNew;
        }

        public override bool Delete()
        {
            if (_rangeItem == null) return false;
            if (ShowMsgNewAction(string.Format(Strings.RangeItemViewModel_Delete_Msg, _rangeItem.RangeName)) != MessageBoxResult.Yes)
                return false;
            _rangeItem.IsRemoved = true;
            Load(null, false);
            return true;
        }

        /// <summary>Unsaved changes are dropped only when the user agrees.</summary>
        public override bool CanClose()
        {
            if (_rangeItem == null || (!_modified && !_isNew)) return true;
            return ShowMsgNewAction(Strings.MainViewModel_CanCloseRangeItem_Msg) == MessageBoxResult.Yes;
        }

        #endregion

        #region Range items and values

        /// <summary>Starts a new, empty collection with the given name.</summary>
        public void NewRangeItem(string rangeName)
        {
            Load(new RangeValueCollectionDescriptor
            {
                RangeName = rangeName,
                RangeValues = new RangeValueDescriptorCollection()
            }, true);
        }

        /// <summary>The collection as the descriptor provider returns it, as a descriptor.</summary>
        public static RangeValueCollectionDescriptor ToDescriptor(RangeValueCollection collection)
        {
            var descriptor = new RangeValueCollectionDescriptor
            {
                RangeName = collection.Name,
                ComponentName = collection.ComponentName,
                RangeBaseType = collection.ValueType,
                RangeValues = new RangeValueDescriptorCollection()
            };
            int order = 0;
            foreach (var item in collection)
                descriptor.RangeValues.Add(new RangeValueDescriptor
                {
                    RangeName = collection.Name,
                    RangeCode = item.Code,
                    RangeValue = item.Value,
                    Description = item.Description,
                    NumOrder = order++,
                    IsDefault = collection.DefaultItem != null && collection.DefaultItem.Value == item.Value
                });
            return descriptor;
        }

        /// <summary>
        /// Adds a value with the given code at the end of the collection; a code that is already
        /// there (ignoring case) is refused.
        /// </summary>
        public bool AddRangeValue(string rangeCode)
        {
            if (_rangeItem == null || string.IsNullOrEmpty(rangeCode)) return false;
            if (_rangeItem.RangeValues.Any<RangeValueDescriptor>(v => string.Equals(v.RangeCode, rangeCode, StringComparison.OrdinalIgnoreCase)))
            {
                SetError(string.Format(Strings.RangeItemViewModel_ExistsRangeItem_Msg, rangeCode));
                return false;
            }
            var value = new RangeValueDescriptor
            {
                RangeName = _rangeItem.RangeName,
                RangeCode = rangeCode,
                NumOrder = _rangeItem.RangeValues.Count == 0 ? 0 : _rangeItem.RangeValues.Max<RangeValueDescriptor, int>(v => v.NumOrder) + 1
            };
            _rangeItem.RangeValues.Add(value);
            _modified = true;
            var node = new RangeItemTreeNode(++_nextId, rangeCode, RangeItemTreeNodeType.RangeValue, _treeNodes[0].ID, value);
            _treeNodes.Add(node);
            SelectedNode = node;
            return true;
        }

        /// <summary>Removes the selected range value.</summary>
        public bool RemoveSelectedRangeValue()
        {
            var value = _selectedNode == null ? null : _selectedNode.RangeObject as RangeValueDescriptor;
            if (value == null) return false;
            _rangeItem.RangeValues.Remove(value);
            _treeNodes.Remove(_selectedNode);
            _modified = true;
            SelectedNode = _treeNodes.FirstOrDefault();
            return true;
        }

        /// <summary>
        /// Null when the collection can be saved, else the reason: a missing name or code, a code
        /// used twice, or more than one default value.
        /// </summary>
        public string Validate()
        {
            if (_rangeItem == null || string.IsNullOrEmpty(_rangeItem.RangeName))
                return Strings.EntNameValidation_NameError_Msg;
            if (_rangeItem.RangeValues.Any<RangeValueDescriptor>(v => string.IsNullOrEmpty(v.RangeCode)))
                return Strings.StrRangeValidationRule_ReqFieldError_Msg;
            var twice = _rangeItem.RangeValues.GroupBy<RangeValueDescriptor, string>(v => v.RangeCode, StringComparer.OrdinalIgnoreCase).FirstOrDefault(g => g.Count() > 1);
            if (twice != null)
                return string.Format(Strings.RangeItemViewModel_ExistsRangeItem_Msg, twice.Key);
            if (_rangeItem.RangeValues.Count<RangeValueDescriptor>(v => v.IsDefault) > 1)
                return string.Format(Strings.ViewModel_Saving_ErrMsg, _rangeItem.RangeName);
            return null;
        }

        private void Selector_OK(object sender, EventArgs e)
        {
            string rangeName = ((RangeItemSelectorViewModel)sender).SelectedProperty;
            if (string.IsNullOrEmpty(rangeName)) return;
            DialogContentViewModel = null;
            try
            {
                SetLoading(string.Format(Strings.ViewModel_Loading_Msg, rangeName));
                var collection = DescriptorProvider.Instance.GetRangeValueCollection(rangeName);
                ResetLoading();
                if (collection != null) Load(ToDescriptor(collection), false);
            }
            catch (Exception ex)
            {
                ResetLoading();
                SetError(ex.Message);
            }
        }

        /// <summary>Shows a collection: its node and one node per value, in value order.</summary>
        public void Load(RangeValueCollectionDescriptor rangeItem, bool isNew)
        {
            _rangeItem = rangeItem;
            _isNew = isNew;
            _modified = false;
            _treeNodes.Clear();
            _nextId = 0;
            if (rangeItem != null)
            {
                var root = new RangeItemTreeNode(++_nextId, rangeItem.RangeName, RangeItemTreeNodeType.RangeItem, 0, rangeItem);
                _treeNodes.Add(root);
                foreach (var value in rangeItem.RangeValues.OrderBy<RangeValueDescriptor, int>(v => v.NumOrder))
                    _treeNodes.Add(new RangeItemTreeNode(++_nextId, value.RangeCode, RangeItemTreeNodeType.RangeValue, root.ID, value));
            }
            OnPropertyChanged("RangeItem");
            OnPropertyChanged("IsNew");
            SelectedNode = _treeNodes.FirstOrDefault();
        }

        #endregion

        #region Commands

        public DelegateCommand NewRangeValueCommand
        {
            get
            {
                return _newRangeValueCommand ?? (_newRangeValueCommand = new DelegateCommand(() =>
                {
                    var dialog = new NewRangeItemViewModel();
                    dialog.OnCommandOkEvent += (s, e) =>
                    {
                        if (AddRangeValue(dialog.Name)) DialogContentViewModel = null;
                    };
                    dialog.OnCommandCancelEvent += (s, e) => DialogContentViewModel = null;
                    DialogContentViewModel = dialog;
                }, () => _rangeItem != null));
            }
        }

        public DelegateCommand DelRangeValueCommand
        {
            get
            {
                return _delRangeValueCommand ?? (_delRangeValueCommand = new DelegateCommand(() =>
                {
                    var value = (RangeValueDescriptor)_selectedNode.RangeObject;
                    if (ShowMsgNewAction(string.Format(Strings.RangeItemViewModel_Delete_Msg, value.RangeCode)) == MessageBoxResult.Yes)
                        RemoveSelectedRangeValue();
                }, () => _selectedNode != null && _selectedNode.NodeType == RangeItemTreeNodeType.RangeValue));
            }
        }

        public DelegateCommand DialogCancelCommand
        {
            get { return _dialogCancelCommand ?? (_dialogCancelCommand = new DelegateCommand(() => DialogContentViewModel = null)); }
        }

        #endregion
    }
}
