using System.Collections.Generic;
using System.Diagnostics;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx
{
    /// <summary>
    ///     A representation of an entity type in the store schema
    /// </summary>
    [DebuggerDisplay("EntityName = {Name}, TableName = {TableName}")]
    public class Entity
    {
        private Entity _baseEntity;
        private HierarchyType _hierarchyType;

        /// <summary>
        ///     Constructor
        /// </summary>
        public Entity()
        {
            // Hash sets drop duplicates by the element type's equality, so adding an equal
            // property a second time has no effect.
            Properties = new HashSet<EntityProperty>();
            NavigationProperties = new HashSet<EntityNavigationProperty>();
        }

        /// <summary>
        ///     Name of the Entity
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        ///     Name of the Entity's set
        /// </summary>
        public string EntitySetName { get; set; }

        /// <summary>
        ///     Collection of the Entity's properties
        /// </summary>
        public ICollection<EntityProperty> Properties { get; private set; }

        /// <summary>
        ///     Collection of the entity's navigation properties
        /// </summary>
        public ICollection<EntityNavigationProperty> NavigationProperties { get; private set; }

        /// <summary>
        ///     Full type name in its namespace.
        ///     e.g. for MetaModel, this will be SolraDex.AlyCE.MetaModel.MetaDescriptor
        /// </summary>
        public string FullTypeName { get; set; }

        /// <summary>
        ///     Relevant <see cref="Entity" /> representing base type.
        ///     Setting this property will also set <see cref="HierarchyType" />.
        /// </summary>
        public Entity BaseEntity
        {
            get { return _baseEntity; }
            set
            {
                _baseEntity = value;
                // Setting a base entity upgrades None to TablePerClass and keeps any other
                // hierarchy type already chosen.
                if (_baseEntity != null)
                {
                    // if HierarchyType is "none" then entity hierarchy is presented as 
                    // Table per Class hierarchy by default
                    // we can override HierarchyType property setter to prevent 
                    // ArgumentException in this case but it will not be so explicit
                    if (HierarchyType == HierarchyType.None)
                    {
                        // This must happen after _baseEntity is assigned, because the
                        // HierarchyType setter reads BaseEntity when it validates.
                        HierarchyType = HierarchyType.TablePerClass;
                    }
                }
                else
                {
                    // Clearing the base entity always resets the type to None; this is allowed
                    // because BaseEntity is already null here.
                    HierarchyType = HierarchyType.None;
                }
            }
        }

        /// <summary>
        ///     Entity's hierarchy type.
        /// </summary>
        public HierarchyType HierarchyType
        {
            get { return _hierarchyType; }
            set
            {
                //Currently, setting the hierarchy type to None is not supported
                if (value == HierarchyType.None && BaseEntity != null)
                    throw new System.ArgumentException("Cannot set HierarchyType.None while base entity is not null", "value");
                // Any value other than None is accepted whether or not there is a base entity.
                _hierarchyType = value;
            }
        }

        /// <summary>
        ///     Whether this entity is abstract or not.
        /// </summary>
        public bool IsAbstract { get; set; }

        /// <summary>
        ///     Whether this entity has derived entities or not.
        /// </summary>
        public bool HasDerived { get; set; }

        /// <summary>
        ///     Specialized entity discriminator condition.
        /// </summary>
        public string MappingCondition { get; set; }

        /// <summary>
        ///     Discriminator column
        /// </summary>
        public string DiscriminatorColumn { get; set; }

        /// <summary>
        ///     Gets this entity and all entities above it in the inheritance hierarchy.
        /// </summary>
        public IEnumerable<Entity> GetInheritanceChain()
        {
            // The recursion walks up first, so the chain is ordered from the root base down to
            // this entity, which comes last. For C deriving from B deriving from A, it yields A,
            // B, C.
            if (BaseEntity != null)
            {
                foreach (Entity baseEntity in BaseEntity.GetInheritanceChain())
                {
                    yield return baseEntity;
                }
            }

            yield return this;
        }

        /// <summary>
        ///     Indicator to check if Entity is Owned or Core entity
        /// </summary>
        public EmbeddedEntityTypeEnum EmbeddedEntityType { get; set; }
    }
}
