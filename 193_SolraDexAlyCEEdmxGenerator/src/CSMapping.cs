using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace SolraDex.AlyCE.EdmxGenerator
{
    /// <summary>
    /// The mapping (MSL) between the conceptual entity sets and the tables, and of the
    /// associations that aren't carried by foreign key properties.
    /// </summary>
    public class CSMapping
    {
        private static readonly XNamespace Msl = "http://schemas.microsoft.com/ado/2008/09/mapping/cs";
        private readonly EDMXFile _file;
        private readonly List<EntitySetMapping> _mappings = new List<EntitySetMapping>();
        private readonly List<AssociationSetMapping> _associationMappings = new List<AssociationSetMapping>();

        internal CSMapping(EDMXFile file)
        {
            _file = file;
        }

        public IEnumerable<EntitySetMapping> EntitySetMappings { get { return _mappings; } }
        public IEnumerable<AssociationSetMapping> AssociationSetMappings { get { return _associationMappings; } }

        /// <summary>
        /// The mapping of the conceptual entity set of the given name, or null.
        /// </summary>
        public EntitySetMapping GetMapping(string modelEntitySetName)
        {
            return _mappings.FirstOrDefault(m => string.Equals(m.ModelEntitySet.Name, modelEntitySetName, StringComparison.OrdinalIgnoreCase));
        }

        public EntitySetMapping AddMapping(ModelEntitySet modelEntitySet, StoreEntitySet storeEntitySet)
        {
            var mapping = new EntitySetMapping(modelEntitySet, storeEntitySet);
            _mappings.Add(mapping);
            return mapping;
        }

        public AssociationSetMapping GetOrCreateAssociationMapping(string name, ModelAssociationSet modelAssociation, StoreAssociationSet storeAssociation)
        {
            var mapping = _associationMappings.FirstOrDefault(m => string.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase));
            if (mapping == null)
            {
                mapping = new AssociationSetMapping(name, modelAssociation, storeAssociation);
                _associationMappings.Add(mapping);
            }
            return mapping;
        }

        internal XElement ToXml()
        {
            return new XElement(Msl + "Mapping", new XAttribute("Space", "C-S"),
                new XElement(Msl + "EntityContainerMapping",
                    new XAttribute("StorageEntityContainer", _file.StorageModel.ContainerName),
                    new XAttribute("CdmEntityContainer", _file.ConceptualModel.ContainerName),
                    _mappings.Select(m => m.ToXml(Msl, _file.ConceptualModel.Namespace)),
                    _associationMappings.Select(m => m.ToXml(Msl, _file.ConceptualModel.Namespace))));
        }
    }

    /// <summary>
    /// Where the members of the entity types of one conceptual entity set are stored: a fragment
    /// per entity type and table, with its columns and conditions.
    /// </summary>
    public class EntitySetMapping
    {
        private readonly List<Fragment> _fragments = new List<Fragment>();

        internal EntitySetMapping(ModelEntitySet modelEntitySet, StoreEntitySet storeEntitySet)
        {
            ModelEntitySet = modelEntitySet;
            StoreEntitySet = storeEntitySet;
        }

        public ModelEntitySet ModelEntitySet { get; private set; }
        public StoreEntitySet StoreEntitySet { get; private set; }

        /// <summary>
        /// The tables the set is stored in.
        /// </summary>
        public IEnumerable<StoreEntitySet> StoreEntitySets
        {
            get { return new[] { StoreEntitySet }.Concat(_fragments.Select(f => f.Table)).Where(s => s != null).Distinct(); }
        }

        /// <summary>
        /// Maps the member to a column of the set's own entity type.
        /// </summary>
        public void AddMemberMapping(ModelMemberProperty modelMember, StoreMemberProperty storeMember)
        {
            AddMemberMapping(modelMember, storeMember, ModelEntitySet.EntityType);
        }

        public void AddMemberMapping(ModelMemberProperty modelMember, StoreMemberProperty storeMember, ModelEntityType entityType)
        {
            var fragment = GetFragment(entityType, storeMember.EntityType.EntitySet ?? StoreEntitySet);
            fragment.Columns.RemoveAll(c => string.Equals(c.Item1, modelMember.Name, StringComparison.OrdinalIgnoreCase));
            fragment.Columns.Add(Tuple.Create(modelMember.Name, storeMember.Name));
        }

        public void AddEntityTypeMapping(ModelEntityType modelEntityType, StoreEntityType storeEntityType)
        {
            GetFragment(modelEntityType, storeEntityType.EntitySet ?? StoreEntitySet);
        }

        /// <summary>
        /// The entity type is stored in the rows whose column holds the value.
        /// </summary>
        public void AddMappingCondition(ModelEntityType modelEntityType, StoreMemberProperty storeMember, string value)
        {
            var fragment = GetFragment(modelEntityType, storeMember.EntityType.EntitySet ?? StoreEntitySet);
            fragment.Conditions.Add(Tuple.Create(storeMember.Name, value));
        }

        /// <summary>
        /// The column is no longer mapped to any member.
        /// </summary>
        public void RemoveMemberMapping(StoreMemberProperty storeMember)
        {
            foreach (var fragment in _fragments)
                fragment.Columns.RemoveAll(c => string.Equals(c.Item2, storeMember.Name, StringComparison.OrdinalIgnoreCase));
        }

        private Fragment GetFragment(ModelEntityType entityType, StoreEntitySet table)
        {
            var fragment = _fragments.FirstOrDefault(f => f.EntityType == entityType && f.Table == table);
            if (fragment == null)
            {
                fragment = new Fragment { EntityType = entityType, Table = table };
                _fragments.Add(fragment);
            }
            return fragment;
        }

        internal XElement ToXml(XNamespace ns, string modelNamespace)
        {
            return new XElement(ns + "EntitySetMapping", new XAttribute("Name", ModelEntitySet.Name),
                _fragments.GroupBy(f => f.EntityType).Select(g => new XElement(ns + "EntityTypeMapping",
                    new XAttribute("TypeName", string.Format("IsTypeOf({0}.{1})", modelNamespace, g.Key.Name)),
                    g.Select(f => new XElement(ns + "MappingFragment", new XAttribute("StoreEntitySet", f.Table.Name),
                        f.Columns.Select(c => new XElement(ns + "ScalarProperty", new XAttribute("Name", c.Item1), new XAttribute("ColumnName", c.Item2))),
                        f.Conditions.Select(c => new XElement(ns + "Condition", new XAttribute("ColumnName", c.Item1), new XAttribute("Value", c.Item2))))))));
        }

        private class Fragment
        {
            public ModelEntityType EntityType;
            public StoreEntitySet Table;
            public readonly List<Tuple<string, string>> Columns = new List<Tuple<string, string>>();
            public readonly List<Tuple<string, string>> Conditions = new List<Tuple<string, string>>();
        }
    }

    /// <summary>
    /// An association stored in the foreign key columns of a table.
    /// </summary>
    public class AssociationSetMapping
    {
        internal AssociationSetMapping(string name, ModelAssociationSet modelAssociation, StoreAssociationSet storeAssociation)
        {
            Name = name;
            ModelAssociation = modelAssociation;
            StoreAssociation = storeAssociation;
        }

        public string Name { get; private set; }
        public ModelAssociationSet ModelAssociation { get; private set; }
        public StoreAssociationSet StoreAssociation { get; private set; }

        internal XElement ToXml(XNamespace ns, string modelNamespace)
        {
            return new XElement(ns + "AssociationSetMapping", new XAttribute("Name", ModelAssociation.Name),
                new XAttribute("TypeName", modelNamespace + "." + ModelAssociation.Name),
                new XAttribute("StoreEntitySet", StoreAssociation.DependentEntitySet.Name),
                End(ns, ModelAssociation.PrincipalEntitySet.Name, StoreAssociation.Keys.Select(k => k.Item2)),
                End(ns, ModelAssociation.DependentEntitySet.Name, StoreAssociation.Keys.Select(k => k.Item1)));
        }

        private static XElement End(XNamespace ns, string entitySet, IEnumerable<StoreMemberProperty> columns)
        {
            return new XElement(ns + "EndProperty", new XAttribute("Name", entitySet),
                columns.Select(c => new XElement(ns + "ScalarProperty", new XAttribute("Name", c.Name), new XAttribute("ColumnName", c.Name))));
        }
    }
}
