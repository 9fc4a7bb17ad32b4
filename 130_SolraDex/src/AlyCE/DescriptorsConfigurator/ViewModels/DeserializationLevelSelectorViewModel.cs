using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    /// <summary>
    /// Picks the relations an entity loads with, as a tree of check boxes: the entity, its internal
    /// relations under "[ ]" and its external ones under "{ }", each relation holding the same
    /// groups for its dependent entity. The tree starts from a deserialization level string (read
    /// with <see cref="DLElement"/>) and <see cref="DeserializationLevel"/> writes the checked
    /// nodes back into that form (<see cref="DLElement.Serialize"/>).
    /// </summary>
    public class DeserializationLevelSelectorViewModel : SimpleSelectorViewModel
    {
        public const string InternalNodeName = "[ ]";
        public const string ExternalNodeName = "{ }";

        private readonly ObservableCollection<DLTreeNode> _treeNodes = new ObservableCollection<DLTreeNode>();
        private DLTreeNode _root;
        private DLTreeNode _selectedTreeNode;
        private int _nextId;

        public DeserializationLevelSelectorViewModel(EntityDescriptor entity, string entityName, string deserializationLevel)
        {
            Entity = entity;
            EntityName = entityName;
            MinHeight = 600d;
            MinWidth = 600d;

            // The level string holds only the groups; the entity name goes in front so that it
            // reads as the name of the root element.
            var element = new DLElement(DLTreeNodeType.Root);
            element.DeserializeDL(entityName + (deserializationLevel ?? string.Empty));

            _root = AddNode(null, entityName, entity, DLTreeNodeType.Root, true, null);
            AddGroups(_root, entity, element, new List<string> { entityName });
            _selectedTreeNode = _root;
        }

        public EntityDescriptor Entity { get; private set; }

        public string EntityName { get; private set; }

        /// <summary>The nodes of the tree, each with its parent's ID.</summary>
        public ObservableCollection<DLTreeNode> TreeNodes
        {
            get { return _treeNodes; }
        }

        /// <summary>The root node, whose Children hold the rest of the tree.</summary>
        public DLTreeNode Root
        {
            get { return _root; }
        }

        public DLTreeNode SelectedTreeNode
        {
            get { return _selectedTreeNode; }
            set { _selectedTreeNode = value; OnPropertyChanged("SelectedTreeNode"); }
        }

        /// <summary>The level string of the checked nodes.</summary>
        public string DeserializationLevel
        {
            get { return DLElement.Serialize(_root); }
        }

        private DLTreeNode AddNode(DLTreeNode parent, string name, object property, DLTreeNodeType type, bool isChecked, IRelationDescriptor relation)
        {
            var node = new DLTreeNode(++_nextId, parent, name, property, type, isChecked, relation);
            if (parent != null) parent.Children.Add(node);
            node.PropertyChanged += Node_PropertyChanged;
            _treeNodes.Add(node);
            return node;
        }

        /// <summary>
        /// Adds the internal and external group of an entity and a node per relation, checked when
        /// the level string names it. The entities on the path stop the walk, so a relation back to
        /// one of them gets no children.
        /// </summary>
        private void AddGroups(DLTreeNode parent, IEntityDescriptor entity, DLElement element, List<string> path)
        {
            if (entity == null) return;

            var internalNode = AddNode(parent, InternalNodeName, null, DLTreeNodeType.InternalNode,
                                       element != null && element.dlIntRelCll.Count > 0, null);
            if (entity.InternalRelations != null)
                foreach (var relation in entity.InternalRelations)
                    AddRelation(internalNode, relation, DLTreeNodeType.InternalRelation,
                                element == null ? null : element.dlIntRelCll, path);

            var externalNode = AddNode(parent, ExternalNodeName, null, DLTreeNodeType.ExternalNode,
                                       element != null && element.dlExtRelCll.Count > 0, null);
            if (entity.ExternalRelations != null)
                foreach (var relation in entity.ExternalRelations)
                    AddRelation(externalNode, relation, DLTreeNodeType.ExternalRelation,
                                element == null ? null : element.dlExtRelCll, path);

            internalNode.IsTreeNodesLoaded = true;
            externalNode.IsTreeNodesLoaded = true;
        }

        private void AddRelation(DLTreeNode group, IRelationDescriptor relation, DLTreeNodeType type,
                                 List<DLElement> elements, List<string> path)
        {
            string name = relation.PrincipalNavigationPropertyName;
            DLElement element = elements == null ? null : elements.FirstOrDefault(e => e.name == name);
            var node = AddNode(group, name, relation, type, element != null, relation);

            var dependent = relation.DependentEntityDescriptor;
            if (dependent != null && !path.Contains(dependent.EntityName))
            {
                var subPath = new List<string>(path) { dependent.EntityName };
                AddGroups(node, dependent, element, subPath);
            }
            node.IsTreeNodesLoaded = true;
        }

        private void Node_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "IsChecked")
                OnPropertyChanged("DeserializationLevel");
        }
    }
}
