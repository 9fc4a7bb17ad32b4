/*
 * Builds and trims a tree of QueryDescriptorNode objects from the entity metadata that
 * DescriptorProvider returns. GetRoot creates the root entity node, and PopulateChilds adds one
 * level under a node: its entity's DB-mapped properties as LinkedProperty leaves, then one node
 * per external and internal relation. PopulateChildsMissing walks an existing tree and adds the
 * properties each non-leaf node lacks, while CleanUnused removes children that neither the query
 * nor any policy uses. LinkedProperty nodes are leaves: every populate method returns at once for
 * them, and neither recursive walk descends into them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Query.Policies;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// A single shared instance: the constructor is private and the only object lives in the static
    /// field below. It holds no state, so every call works only on the nodes passed in.
    /// </summary>
    public class MetaDataInspector : IMetadataInspector
    {
        private MetaDataInspector()
        {
        }

        private static readonly MetaDataInspector InternalInstance = new MetaDataInspector();
        public static MetaDataInspector Instance { get { return InternalInstance; } }

        /// <summary>
        /// Returns null when the name resolves to no descriptor, and throws when it is a free
        /// extension. Otherwise the new root carries the entity name as both EntityName and
        /// PropertyName and gets its first level of children before it is returned.
        /// </summary>
        public QueryDescriptorNode GetRoot(string entityName)
        {
            IEntityDescriptor entityDescriptor = DescriptorProvider.Instance.FindDescriptorsFromEntityName(entityName);
            if (entityDescriptor == null)
            {
                return null;
            }

            if (entityDescriptor.IsFreeExtension)
            {
                throw new ArgumentException("La root non può essere un'estensione");
            }

            var rootQuery = new QueryDescriptorNode
                {
                    Type = QueryDescriptorNodeType.Entity,
                    EntityName = entityDescriptor.EntityName,
                    PropertyName = entityDescriptor.EntityName
                };

            PopulateChilds(rootQuery);

            return rootQuery;
        }

        /// <summary>
        /// Adds a LinkedProperty child for every DB-mapped property of the parent's entity.
        /// Precondition: parent.EntityName must resolve to a descriptor, since the result is used
        /// without a null check.
        /// </summary>
        public void PopulateChildsProperties(QueryDescriptorNode parent)
        {
            if (parent.Type == QueryDescriptorNodeType.LinkedProperty)
            {
                return;
            }

            IEntityDescriptor entityDescriptor = DescriptorProvider.Instance.FindDescriptorsFromEntityName(parent.EntityName);

            IEnumerable<IPropertyDescriptor> properties = entityDescriptor.Properties;
            AddChilds(parent, properties, entityDescriptor);
        }

        /// <summary>
        /// Works like PopulateChildsProperties but draws from PropertiesLinked, and skips AddChilds
        /// when that list is empty.
        /// </summary>
        public void PopulateChildsPropertiesLinked(QueryDescriptorNode parent)
        {
            if (parent.Type == QueryDescriptorNodeType.LinkedProperty)
            {
                return;
            }

            IEntityDescriptor entityDescriptor = DescriptorProvider.Instance.FindDescriptorsFromEntityName(parent.EntityName);

            IEnumerable<IPropertyDescriptor> propertiesLinked = entityDescriptor.PropertiesLinked;
            if (propertiesLinked.Any())
            {
                AddChilds(parent, propertiesLinked, entityDescriptor);
            }
        }

        /// <summary>
        /// hasChilds is read once before the loop, so the duplicate check runs only when root
        /// already had children; properties added in this same call are not compared with each
        /// other. ExtensionPropertyName gets the mapped field name only when the owning entity is a
        /// free extension, else an empty string.
        /// </summary>
        private void AddChilds(QueryDescriptorNode root, IEnumerable<IPropertyDescriptor> properties, IEntityDescriptor entityDescriptor)
        {
            bool hasChilds = root.Childs.Any();

            foreach (IPropertyDescriptor propertyDescriptor in properties.Where(p => p.IsDBMapped))
            {
                // Discard this property as it has already been added.
                if (hasChilds && root.Childs.Any(n => propertyDescriptor.Equals(n.PropertyDescriptor))) continue;

                QueryDescriptorNode node = new QueryDescriptorNode
                {
                    Type = QueryDescriptorNodeType.LinkedProperty,
                    EntityName = propertyDescriptor.EntityName,
                    ExtensionPropertyName = entityDescriptor.IsFreeExtension ? propertyDescriptor.PropertyDBMapDescriptor.FieldName : string.Empty,
                    PropertyName = propertyDescriptor.PropertyName
                };

                root.Childs.Add(node);
            }
        }

        /// <summary>
        /// merge is read before properties are added. On a node with no children yet, the relation
        /// loops therefore add every relation unchecked; on a node that already has children,
        /// relations already present are skipped.
        /// </summary>
        public void PopulateChilds(QueryDescriptorNode parent)
        {
            if (parent.Type == QueryDescriptorNodeType.LinkedProperty)
            {
                return;
            }

            IEntityDescriptor entityDescriptorRoot = DescriptorProvider.Instance.FindDescriptorsFromEntityName(parent.EntityName);

            bool merge = parent.Childs.Any();

            PopulateChildsProperties(parent);

            PopulateRelations(parent, entityDescriptorRoot, merge);
        }



        /// <summary>
        /// Both loops build children the same way and differ only in node type. External relations
        /// give LinkedExtension when the principal is a free extension, else LinkedEntity; internal
        /// relations give LinkedExtension when the dependent is a free extension, else Entity.
        /// </summary>
        private void PopulateRelations(QueryDescriptorNode root, IEntityDescriptor rootDescriptor, bool merge)
        {
            // Navigates relations from principal to dependant.
            foreach (IRelationDescriptor relationDescriptor in rootDescriptor.ExternalRelations)
            {
                if (relationDescriptor.DependentEntityDescriptor.IsFreeExtension)
                {
                    throw new NotImplementedException("Relazione esterna verso una freeEntity non è supportata.");
                }

                if (HasRelation(root, merge, relationDescriptor))
                {
                    continue;
                }

                QueryDescriptorNodeType type = relationDescriptor.PrincipalEntityDescriptor.IsFreeExtension ? QueryDescriptorNodeType.LinkedExtension : QueryDescriptorNodeType.LinkedEntity;
                QueryDescriptorNode child = CreateQueryDescriptorNode(type, relationDescriptor);
                root.Childs.Add(child);
            }

            // Navigates relations from dependent to principal.
            foreach (IRelationDescriptor relationDescriptor in rootDescriptor.InternalRelations)
            {
                if (HasRelation(root, merge, relationDescriptor))
                {
                    continue;
                }

                QueryDescriptorNodeType type = relationDescriptor.DependentEntityDescriptor.IsFreeExtension ? QueryDescriptorNodeType.LinkedExtension : QueryDescriptorNodeType.Entity;
                QueryDescriptorNode child = CreateQueryDescriptorNode(type, relationDescriptor);
                root.Childs.Add(child);
            }
        }

        /// <summary>
        /// In both relation directions the child takes the dependent entity's name and the
        /// principal navigation property name. A null description becomes an empty string.
        /// </summary>
        private static QueryDescriptorNode CreateQueryDescriptorNode(QueryDescriptorNodeType type, IRelationDescriptor relationDescriptor)
        {
            return new QueryDescriptorNode
            {
                Type = type,
                EntityName = relationDescriptor.DependentEntityDescriptor.EntityName,
                Description = relationDescriptor.Descriptions.Description ?? string.Empty,
                PropertyName = relationDescriptor.PrincipalNavigationPropertyName
            };
        }

        /// <summary>
        /// A relation counts as present only in merge mode and only when one child matches both
        /// names. For example, a child with PropertyName A and EntityName B blocks a relation with
        /// navigation property A and dependent B, but not one with dependent C.
        /// </summary>
        private static bool HasRelation(QueryDescriptorNode root, bool merge, IRelationDescriptor r)
        {
            return merge && root.Childs.Any(n => r.PrincipalNavigationPropertyName.Equals(n.PropertyName) && r.DependentEntityDescriptor.EntityName.Equals(n.EntityName));
        }

        /// <summary>
        /// Pulisce dai nodi non utilizzati dal filtro.
        /// </summary>
        /// <param name="query">QueryDescriptor</param>
        /// <param name="restorable">Determines whether the removed restorable queries will be preserved.</param>
        public void CleanUnused(QueryDescriptor query, bool restorable = false)
        {
            QueryDescriptorPolicyManager policyManager = new QueryDescriptorPolicyManager();

            if (query.WithHiddenKey)
            {
                QueryManager.Instance.SetEntityKey(query, query.Root);
            }

            CleanUnused(query, query.Root, policyManager, restorable);
        }

        /// <summary>
        /// Works post-order: children are cleaned first, so an entity child whose subtree was
        /// emptied is then judged at this level. With rispristinabile true only LinkedProperty
        /// leaves are candidates and structural nodes stay. A candidate goes when neither
        /// query.IsUsed nor any policy claims it.
        /// </summary>
        private void CleanUnused(QueryDescriptor query, QueryDescriptorNode queryNode, QueryDescriptorPolicyManager policyManager, bool rispristinabile)
        {
            foreach (var node in queryNode.Childs.Where(n => n.Type != QueryDescriptorNodeType.LinkedProperty))
            {
                CleanUnused(query, node, policyManager, rispristinabile);
            }

            // Removal waits until the scan ends, so Childs is not changed while the Where query is
            // still enumerating it.
            var toRemove = new List<QueryDescriptorNode>();
            foreach (QueryDescriptorNode n in queryNode.Childs.Where(n =>
                        !rispristinabile || n.Type == QueryDescriptorNodeType.LinkedProperty))
            {
                if (!query.IsUsed(n) && !policyManager.IsNodeUsed(query, n)) { toRemove.Add(n); }
            }

            foreach (QueryDescriptorNode n in toRemove)
                queryNode.Childs.Remove(n);
        }

        /// <summary>
        /// Popola il ramo mancante rispetto ai nodi selezionati.
        /// </summary>
        /// <param name="query">QueryDescriptor</param>
        public void PopulateChildsMissing(QueryDescriptor query)
        {
            if (query == null || query.Root == null)
            {
                return;
            }

            PopulateChildsMissing(query.Root);
        }

        /// <summary>
        /// Adds properties and linked properties to this node, merging with existing children, then
        /// recurses into each non-leaf child. Relations are not added here, so the walk only fills
        /// nodes already in the tree.
        /// </summary>
        private void PopulateChildsMissing(QueryDescriptorNode root)
        {
            PopulateChildsProperties(root);
            PopulateChildsPropertiesLinked(root);

            foreach (QueryDescriptorNode qNode in root.Childs.Where(c => c.Type != QueryDescriptorNodeType.LinkedProperty))
            {
                PopulateChildsMissing(qNode);
            }
        }
    }
}
