using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace SolraDex.AlyCE.EdmxGenerator
{
    /// <summary>
    /// The storage model (SSDL): one entity type and entity set per table, and the foreign keys.
    /// </summary>
    public class StorageModel
    {
        private static readonly XNamespace Ssdl = "http://schemas.microsoft.com/ado/2009/02/edm/ssdl";
        private static readonly XNamespace Store = "http://schemas.microsoft.com/ado/2007/12/edm/EntityStoreSchemaGenerator";
        private readonly List<StoreEntityType> _entityTypes = new List<StoreEntityType>();
        private readonly List<StoreEntitySet> _entitySets = new List<StoreEntitySet>();
        private readonly List<StoreAssociationSet> _associationSets = new List<StoreAssociationSet>();

        internal StorageModel(string schemaNamespace, string containerName, string provider, string providerManifestToken)
        {
            Namespace = schemaNamespace;
            ContainerName = containerName;
            Provider = provider;
            ProviderManifestToken = providerManifestToken;
        }

        public string Namespace { get; private set; }
        public string ContainerName { get; private set; }
        public string Provider { get; private set; }
        public string ProviderManifestToken { get; private set; }
        public IEnumerable<StoreEntityType> EntityTypes { get { return _entityTypes; } }
        public IEnumerable<StoreEntitySet> EntitySets { get { return _entitySets; } }
        public IEnumerable<StoreAssociationSet> AssociationSets { get { return _associationSets; } }

        /// <summary>
        /// The entity type of a table (by name, ignoring case), or null.
        /// </summary>
        public StoreEntityType FindEntityType(string name)
        {
            return _entityTypes.FirstOrDefault(t => string.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        public StoreEntityType GetOrCreateEntityType(string name)
        {
            var entityType = FindEntityType(name);
            if (entityType == null)
            {
                entityType = new StoreEntityType(name);
                _entityTypes.Add(entityType);
                var set = _entitySets.FirstOrDefault(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));
                if (set != null && set.EntityType == null)
                    set.EntityType = entityType;
            }
            return entityType;
        }

        /// <summary>
        /// The entity set of a table; a new set takes the entity type of the same name when there
        /// is one.
        /// </summary>
        public StoreEntitySet GetOrCreateEntitySet(string name)
        {
            var set = _entitySets.FirstOrDefault(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));
            if (set == null)
            {
                set = new StoreEntitySet(name) { TableName = name, EntityType = FindEntityType(name) };
                _entitySets.Add(set);
            }
            return set;
        }

        public StoreAssociationSet AddAssociation(string name, StoreEntitySet dependentSet, StoreEntitySet principalSet, MultiplicityTypeEnum dependentMultiplicity, MultiplicityTypeEnum principalMultiplicity, IEnumerable<Tuple<StoreMemberProperty, StoreMemberProperty>> keys)
        {
            var association = new StoreAssociationSet(name, dependentSet, principalSet, dependentMultiplicity, principalMultiplicity, keys);
            _associationSets.Add(association);
            return association;
        }

        internal XElement ToXml()
        {
            return new XElement(Ssdl + "Schema",
                new XAttribute("Namespace", Namespace), new XAttribute("Alias", "Self"),
                new XAttribute("Provider", Provider ?? string.Empty), new XAttribute("ProviderManifestToken", ProviderManifestToken ?? string.Empty),
                new XAttribute(XNamespace.Xmlns + "store", Store),
                new XElement(Ssdl + "EntityContainer", new XAttribute("Name", ContainerName),
                    _entitySets.Where(s => s.EntityType != null).Select(s => new XElement(Ssdl + "EntitySet",
                        new XAttribute("Name", s.Name), new XAttribute("EntityType", "Self." + s.EntityType.Name),
                        new XAttribute(Store + "Type", "Tables"),
                        s.Schema == null ? null : new XAttribute("Schema", s.Schema),
                        new XAttribute("Table", s.TableName ?? s.Name))),
                    _associationSets.Select(a => a.SetXml(Ssdl))),
                _entityTypes.Select(t => t.ToXml(Ssdl)),
                _associationSets.Select(a => a.Xml(Ssdl)));
        }
    }

    public class StoreEntitySet
    {
        internal StoreEntitySet(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }
        public string TableName { get; set; }
        public string Schema { get; set; }

        private StoreEntityType _entityType;

        public StoreEntityType EntityType
        {
            get { return _entityType; }
            set
            {
                _entityType = value;
                if (value != null) value.EntitySet = this;
            }
        }
    }

    public class StoreEntityType
    {
        private readonly List<StoreMemberProperty> _members = new List<StoreMemberProperty>();

        internal StoreEntityType(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }
        public IEnumerable<StoreMemberProperty> MemberProperties { get { return _members; } }

        /// <summary>
        /// The entity set that holds this type; set through the set's EntityType.
        /// </summary>
        public StoreEntitySet EntitySet { get; internal set; }

        public StoreMemberProperty GetMember(string name)
        {
            return _members.FirstOrDefault(m => string.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        public StoreMemberProperty AddMember(string name, string dataType)
        {
            if (GetMember(name) != null)
                throw new InvalidOperationException(string.Format("The column {0} is already defined in {1}.", name, Name));
            var member = new StoreMemberProperty(name, this) { DataType = dataType };
            _members.Add(member);
            return member;
        }

        public StoreMemberProperty GetOrCreateMember(string name)
        {
            return GetMember(name) ?? AddMember(name, null);
        }

        public StoreMemberProperty GetOrCreateMember(string name, string dataType)
        {
            var member = GetMember(name);
            if (member == null)
                return AddMember(name, dataType);
            if (member.DataType == null)
                member.DataType = dataType;
            return member;
        }

        internal XElement ToXml(XNamespace ns)
        {
            return new XElement(ns + "EntityType", new XAttribute("Name", Name),
                new XElement(ns + "Key", _members.Where(m => m.IsKey).Select(m => new XElement(ns + "PropertyRef", new XAttribute("Name", m.Name)))),
                _members.Select(m => m.ToXml(ns)));
        }
    }

    public class StoreMemberProperty
    {
        internal StoreMemberProperty(string name, StoreEntityType entityType)
        {
            Name = name;
            EntityType = entityType;
            Nullable = true;
        }

        public string Name { get; private set; }
        public StoreEntityType EntityType { get; private set; }
        public string DataType { get; set; }
        public bool IsKey { get; set; }
        public bool Nullable { get; set; }
        /// <summary>
        /// Kept with the column but not written: a store type fixes it by its name (char against
        /// varchar), and a store property takes no FixedLength facet.
        /// </summary>
        public bool FixedLength { get; set; }
        public int MaxLength { get; set; }
        public string DefaultValue { get; set; }
        public StoreGeneratedPatternEnum StoreGeneratedPattern { get; set; }
        public ConcurrencyModeEnum ConcurrencyMode { get; set; }

        internal XElement ToXml(XNamespace ns)
        {
            var dataType = DataType ?? "nvarchar";
            var max = dataType.EndsWith("(max)", StringComparison.OrdinalIgnoreCase);
            return new XElement(ns + "Property", new XAttribute("Name", Name),
                new XAttribute("Type", max ? dataType.Substring(0, dataType.Length - 5) : dataType),
                Nullable ? null : new XAttribute("Nullable", "false"),
                max ? new XAttribute("MaxLength", "Max") : MaxLength > 0 ? new XAttribute("MaxLength", MaxLength) : null,
                StoreGeneratedPattern == StoreGeneratedPatternEnum.None ? null : new XAttribute("StoreGeneratedPattern", StoreGeneratedPattern.ToString()),
                ConcurrencyMode == ConcurrencyModeEnum.None ? null : new XAttribute("ConcurrencyMode", ConcurrencyMode.ToString()),
                string.IsNullOrEmpty(DefaultValue) ? null : new XAttribute("DefaultValue", DefaultValue));
        }
    }

    public class StoreAssociationSet : AssociationSetBase<StoreEntitySet, StoreMemberProperty>
    {
        internal StoreAssociationSet(string name, StoreEntitySet dependentSet, StoreEntitySet principalSet, MultiplicityTypeEnum dependentMultiplicity, MultiplicityTypeEnum principalMultiplicity, IEnumerable<Tuple<StoreMemberProperty, StoreMemberProperty>> keys)
            : base(name, dependentSet, principalSet, dependentMultiplicity, principalMultiplicity, keys)
        {
        }

        /// <summary>
        /// A table's row need not have a row in the other table: with both ends "1" the dependent
        /// end is written "0..1", which is what a store takes for a one-to-one foreign key.
        /// </summary>
        protected override string DependentEnd
        {
            get
            {
                return DependentMultiplicity == MultiplicityTypeEnum.One && PrincipalMultiplicity == MultiplicityTypeEnum.One
                    ? MultiplicityTypeEnum.ZeroOrOne.ToEdmx()
                    : base.DependentEnd;
            }
        }

        internal XElement Xml(XNamespace ns)
        {
            return AssociationXml(ns, "Self", DependentEntitySet.EntityType.Name, PrincipalEntitySet.EntityType.Name, m => m.Name);
        }

        internal XElement SetXml(XNamespace ns)
        {
            return AssociationSetXml(ns, "Self", DependentEntitySet.Name, PrincipalEntitySet.Name);
        }
    }
}
