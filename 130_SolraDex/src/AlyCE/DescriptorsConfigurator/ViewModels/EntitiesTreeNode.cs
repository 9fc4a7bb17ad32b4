using System;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using System.Windows;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Presentation;
using SolraDex.AlyCE.Presentation.WPF.Controls.Core;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    /// <summary>
    /// Tree node view-model whose button and menu visibilities derive only from NodeType, ReadOnly
    /// and, for derived entities, the attached Entity; the getters hold no cached state, so
    /// changing NodeType, ReadOnly or Entity is reflected on the next read of each property.
    /// </summary>
    public class EntitiesTreeNode : BaseTreeNode
    {
        #region Properties
        /// <summary>
        /// Proprietà Entity, rappresenta l'oggetto attaccato al nodo (BizDescriptor o Entity).
        /// </summary>
        public object Entity { get; set; }

        /// <summary>
        /// Proprietà NodeType, enumeratore che descrive il tipo di nodo in base all'oggetto che rappresenta (BizDescriptor, Entity, EntityProperty, EntityRelation)
        /// </summary>
        public EntityTreeNodeType NodeType { get; set; }

        /// <summary>
        /// Proprietà ParentEntityId, rappresenta il parentEntityId che identifica il nodo dell'albero (è un parent del controllo TreeView).
        /// </summary>
        public int ParentEntityId { get; set; }

        /// <summary>
        /// Proprietà che specifica se il nodo è ReadOnly.
        /// </summary>
        public bool ReadOnly { get; set; }

        /// <summary>
        /// Proprietà NewBizButtonVisibility, restituisce la visibilità del tasto di creazione componente.
        /// </summary>
        public Visibility NewBizButtonVisibility
        {
            get
            {
                // ReadOnly is checked first so a read-only node hides the
                // create-business-descriptor command even when it is a Component node.
                return ReadOnly ? Visibility.Collapsed : 
                                NodeType == EntityTreeNodeType.Component ? Visibility.Visible : Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Proprietà NewComponentGroupButtonVisibility, restituisce la visibilità del tasto di creazione gruppo componenti.
        /// </summary>
        public Visibility NewComponentGroupButtonVisibility
        {
            get
            {
                return ReadOnly ? Visibility.Collapsed :
                                NodeType == EntityTreeNodeType.ComponentGroupListRoot ? Visibility.Visible : Visibility.Collapsed;
            }
        }

        /// <summary>
        /// [GI-86] Proprietà NewComponentButtonVisibility, in base al tipo di nodo restituisce la visibilità del tasto di creazione nuovo componente applicativo.
        /// </summary>
        public Visibility NewComponentButtonVisibility
        {
            get
            {
                // Only ComponentGroup nodes show this command; every other listed type and any
                // unlisted value fall through to Collapsed.
                if (ReadOnly) return Visibility.Collapsed;
                switch (NodeType)
                {
                    case EntityTreeNodeType.ComponentGroup:
                        return Visibility.Visible;
                    case EntityTreeNodeType.Component:
                    case EntityTreeNodeType.BizDescriptor:
                    case EntityTreeNodeType.EntityRoot:
                    case EntityTreeNodeType.Entity:
                    case EntityTreeNodeType.EntityProperty:
                    case EntityTreeNodeType.EntityInternalRelation:
                    case EntityTreeNodeType.EntityExternalRelation:
                    case EntityTreeNodeType.EntityInternalRelationRoot:
                    case EntityTreeNodeType.EntityPropertyRoot:
                    case EntityTreeNodeType.EntityExternalRelationRoot:
                    case EntityTreeNodeType.ComponentGroupListRoot:
                    case EntityTreeNodeType.EmptyNode:
                        return Visibility.Collapsed;
                    default:
                        return Visibility.Collapsed;
                }
            }
            // The assigned value is discarded: setting this property only raises change
            // notification, which makes bindings re-read the getter computed from NodeType and
            // ReadOnly.
            set
            {
                var visibility = value;
                OnPropertyChanged("NewComponentButtonVisibility");
            }
        }

        /// <summary>
        /// Proprietà SaveItemButtonVisibility, restituisce la visibilità del tasto di save dei componenti informativi in base al nodo selezionato dell'albero.
        /// </summary>
        public Visibility SaveItemButtonVisibility
        {
            get 
            {
                // Save shares its node-type set with Reload, so the two commands always appear
                // together; keep both switches in step when adding a type.
                if (ReadOnly)
                    return Visibility.Collapsed;

                var visibility = Visibility.Collapsed;
                switch (NodeType)
                {
                    case EntityTreeNodeType.ComponentGroup:
                    case EntityTreeNodeType.Component:
                    case EntityTreeNodeType.BizDescriptor:
                        visibility = Visibility.Visible;
                        break;
                }
                return visibility;
            }
        }

        /// <summary>
        /// Proprietà DeleteItemButtonVisibility, restituisce la visibilità del tasto di delete dei componenti informativi in base al nodo selezionato dell'albero.
        /// </summary>
        public Visibility DeleteItemButtonVisibility
        {
            get
            {
                if (ReadOnly)
                    return Visibility.Collapsed;

                // Delete covers the save/reload types plus individual entities, properties and
                // relations, but never the grouping roots (EntityRoot, the *Root types,
                // ComponentGroupListRoot) or EmptyNode.
                var visibility = Visibility.Collapsed;
                switch (NodeType)
                {
                    case EntityTreeNodeType.ComponentGroup:
                    case EntityTreeNodeType.Component:
                    case EntityTreeNodeType.BizDescriptor:
                    case EntityTreeNodeType.Entity:
                    case EntityTreeNodeType.EntityProperty:
                    case EntityTreeNodeType.EntityInternalRelation:
                    case EntityTreeNodeType.EntityExternalRelation:
                        visibility = Visibility.Visible;
                        break;
                }
                return visibility;
            }
        }

        /// <summary>
        /// Proprietà ReloadItemButtonVisibility, restituisce la visibilità del tasto di reload dei componenti informativi in base al nodo selezionato dell'albero.
        /// </summary>
        public Visibility ReloadItemButtonVisibility
        {
            get
            {
                if (ReadOnly)
                    return Visibility.Collapsed;

                var visibility = Visibility.Collapsed;
                switch (NodeType)
                {
                    case EntityTreeNodeType.ComponentGroup:
                    case EntityTreeNodeType.Component:
                    case EntityTreeNodeType.BizDescriptor:
                        visibility = Visibility.Visible;
                        break;
                }
                return visibility;
            }
        }

        /// <summary>
        ///  Proprietà ShowMenuSeparator, in base alla visibilità degli altri controlli determina la visibilità o meno della linea di 
        /// separazione tra la strutturazione dei componenti e la creazione degli elementi interni.
        /// </summary>
        public Visibility ShowMenuSeparator
        {
            get
            {
                // The separator shows only when at least one item-level command (save, delete,
                // reload) and at least one create command are visible, so it never dangles at
                // either end of the menu. Example: a Component node shows Save and NewBiz, so
                // Visible; an EntityPropertyRoot shows NewProperty but no save, delete or reload,
                // so Collapsed. NewComponentGroupButtonVisibility is not part of the create check.
                return  (SaveItemButtonVisibility == Visibility.Visible || DeleteItemButtonVisibility == Visibility.Visible || ReloadItemButtonVisibility == Visibility.Visible) 
                        && (NewBizButtonVisibility == Visibility.Visible || NewComponentButtonVisibility == Visibility.Visible 
                        || NewDerivedEntityButtonVisibility == Visibility.Visible || NewExternalRelationButtonVisibility == Visibility.Visible 
                        || NewInternalRelationButtonVisibility == Visibility.Visible || NewPropertyButtonVisibility == Visibility.Visible)
                            ? Visibility.Visible
                            : Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Proprietà NewDerivedEntityButtonVisibility, restituisce la visibilità del tasto di creazione degli entity derivati.
        /// </summary>
        public Visibility NewDerivedEntityButtonVisibility
        {
            get
            {
                if (ReadOnly)
                    return Visibility.Collapsed;

                // Only Entity and EntityRoot nodes can offer derived entity creation; the result
                // also depends on the attached descriptor, not on the node type alone.
                bool result = false;
                switch (NodeType)
                {
                    case EntityTreeNodeType.Entity:
                    case EntityTreeNodeType.EntityRoot:
                        // If the attached object is not an IEntityDescriptor (including null) the
                        // command stays hidden.
                        var entity = Entity as IEntityDescriptor;
                        // Visible for a Derived hierarchy, or for a WithFather hierarchy whose
                        // type info has no base class name yet; a WithFather entity that already
                        // names a base class gets no button. TypeInfoDescriptor is dereferenced
                        // only in the WithFather branch, so it must be non-null there.
                        result = entity != null
                                 && ((entity.HierarchyType == HierarchyType.WithFather 
                                    && String.IsNullOrEmpty(entity.TypeInfoDescriptor.BaseClassName))
                                    || entity.HierarchyType == HierarchyType.Derived);
                        break;
                    default:
                        result = false;
                        break;
                }
                return result ? Visibility.Visible : Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Proprietà NewPropertyButtonVisibility, restituisce la visibilità del tasto di creazione delle proprietà.
        /// </summary>
        public Visibility NewPropertyButtonVisibility
        {
            get
            {
                if (ReadOnly)
                    return Visibility.Collapsed;

                switch (NodeType)
                {
                    // Entity and EntityRoot nodes show all three create commands (property,
                    // internal relation, external relation); each *Root node shows only the one
                    // matching its own kind.
                    case EntityTreeNodeType.Entity:
                    case EntityTreeNodeType.EntityRoot:
                    case EntityTreeNodeType.EntityPropertyRoot:
                        return Visibility.Visible;
                    default:
                        return Visibility.Collapsed;
                }
            }
        }

        /// <summary>
        /// Proprietà NewInternalRelationButtonVisibility, restituisce la visibilità del tasto di creazione delle relazioni interne.
        /// </summary>
        public Visibility NewInternalRelationButtonVisibility
        {
            get
            {
                if (ReadOnly)
                    return Visibility.Collapsed;

                switch (NodeType)
                {
                    case EntityTreeNodeType.Entity:
                    case EntityTreeNodeType.EntityRoot:
                    case EntityTreeNodeType.EntityInternalRelationRoot:
                        return Visibility.Visible;
                    default:
                        return Visibility.Collapsed;
                }
            }
        }

        /// <summary>
        /// Proprietà NewExternalRelationButtonVisibility, restituisce la visibilità del tasto di creazione delle relazioni esterne.
        /// </summary>
        public Visibility NewExternalRelationButtonVisibility
        {
            get
            {
                if (ReadOnly)
                    return Visibility.Collapsed;

                switch (NodeType)
                {
                    case EntityTreeNodeType.Entity:
                    case EntityTreeNodeType.EntityRoot:
                    case EntityTreeNodeType.EntityExternalRelationRoot:
                        return Visibility.Visible;
                    default:
                        return Visibility.Collapsed;
                }
            }
        }

        /// <summary>
        /// Proprietà IsNodeOfBizDescriptor, specifica se il nodo è di tipo BizDescriptor o di tipo Component.
        /// </summary>
        public bool IsNodeOfBizDescriptor
        {
            get
            {
                // Types not listed in the switch yield false, the same as the component-side
                // types.
                bool result = false;
                switch (NodeType)
                {
                    // True for the descriptor and every node beneath it (entities, properties,
                    // relations and their roots); false for the component structure above it and
                    // for EmptyNode.
                    case EntityTreeNodeType.BizDescriptor:
                    case EntityTreeNodeType.EntityRoot:
                    case EntityTreeNodeType.Entity:
                    case EntityTreeNodeType.EntityProperty:
                    case EntityTreeNodeType.EntityInternalRelation:
                    case EntityTreeNodeType.EntityExternalRelation:
                    case EntityTreeNodeType.EntityInternalRelationRoot:
                    case EntityTreeNodeType.EntityPropertyRoot:
                    case EntityTreeNodeType.EntityExternalRelationRoot:
                        result = true;
                        break;
                    case EntityTreeNodeType.ComponentGroup:
                    case EntityTreeNodeType.Component:
                    case EntityTreeNodeType.ComponentGroupListRoot:
                    case EntityTreeNodeType.EmptyNode:
                        result = false;
                        break;
                }
                return result;
            }
        }
        #endregion

        #region Costruttori
        /// <summary>
        /// Costruttore EntitiesTreeNode, inizializza i valori.
        /// </summary>
        /// <param name="id"></param>
        /// <param name="parentId"></param>
        /// <param name="parentEntityId"></param>
        /// <param name="name"></param>
        /// <param name="entity"></param>
        /// <param name="nodetype"></param>
        public EntitiesTreeNode(int id, int parentId, int parentEntityId, string name, object entity, EntityTreeNodeType nodetype)
        {
            // Every node starts in the Load state and, through this overload, editable.
            ID = id;
            ParentID = parentId;
            Name = name;
            Entity = entity;
            NodeType = nodetype;
            ParentEntityId = parentEntityId;
            State = Node_State.Load;
            ReadOnly = false;
        }

        /// <summary>
        /// Costruttore EntitiesTreeNode, inizializza i valori.
        /// </summary>
        /// <param name="id"></param>
        /// <param name="parentId"></param>
        /// <param name="parentEntityId"></param>
        /// <param name="name"></param>
        /// <param name="entity"></param>
        /// <param name="nodetype"></param>
        /// <param name="isReadOnly">Proprietà che specifica se il nodo è ReadOnly.</param>
        public EntitiesTreeNode(int id, int parentId, int parentEntityId, string name, object entity, EntityTreeNodeType nodetype, bool isReadOnly)
        {
            ID = id;
            ParentID = parentId;
            Name = name;
            Entity = entity;
            NodeType = nodetype;
            ParentEntityId = parentEntityId;
            State = Node_State.Load;
            // The only constructor that lets a node be read-only; the others always set ReadOnly
            // to false.
            ReadOnly = isReadOnly;
        }

        /// <summary>
        /// Costruttore EntitiesTreeNode, inizializza i valori.
        /// </summary>
        /// <param name="id"></param>
        /// <param name="parentId"></param>
        /// <param name="parentEntityId"></param>
        /// <param name="nodetype"></param>
        public EntitiesTreeNode(int id, int parentId, int parentEntityId, EntityTreeNodeType nodetype)
        {
            // This overload takes no name or attached object, so Name is set here only for the
            // four root types below; for every other type it is left as the base class initializes
            // it.
            ID = id;
            ParentID = parentId;
            Entity = null;
            NodeType = nodetype;
            ParentEntityId = parentEntityId;
            State = Node_State.Load;
            ReadOnly = false;

            // Root captions come from the localized resources in the current UI culture, resolved
            // once at construction, so a later culture change does not update them. A missing
            // resource key yields a null Name.
            switch (nodetype)
            {
                case EntityTreeNodeType.BizDescriptor:
                    break;
                case EntityTreeNodeType.EntityRoot:
                    break;
                case EntityTreeNodeType.Entity:
                    break;
                case EntityTreeNodeType.EntityPropertyRoot:
                    Name = Localizations.Strings.ResourceManager.GetString("MnVW_BtnNewProp_SubBar_Content", CultureInfo.CurrentCulture);
                    break;
                case EntityTreeNodeType.EntityProperty:
                    break;
                case EntityTreeNodeType.EntityInternalRelationRoot:
                    Name = Localizations.Strings.ResourceManager.GetString("ComponentGroupTreeViewModel_InternalRelationsRootLabel", CultureInfo.CurrentCulture);
                    break;
                case EntityTreeNodeType.EntityInternalRelation:
                    break;
                case EntityTreeNodeType.EntityExternalRelationRoot:
                    Name = Localizations.Strings.ResourceManager.GetString("ComponentGroupTreeViewModel_ExternalRelationsRootLabel", CultureInfo.CurrentCulture);
                    break;
                case EntityTreeNodeType.EntityExternalRelation:
                    break;
                case EntityTreeNodeType.ComponentGroupListRoot:
                    Name = Localizations.Strings.ResourceManager.GetString("MnVW_RibCompsGroupCaption", CultureInfo.CurrentCulture);
                    break;
            }
        }
        #endregion
    }
}
