using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace SolraDex.AlyCE.EdmxGenerator
{
    /// <summary>
    /// The conceptual model (CSDL): entity types with their base types, entity sets, navigation
    /// properties and associations.
    /// </summary>
    public class ConceptualModel
    {
        private static readonly XNamespace Csdl = "http://schemas.microsoft.com/ado/2008/09/edm";
        private static readonly XNamespace Annotation = "http://schemas.microsoft.com/ado/2009/02/edm/annotation";
        private readonly List<ModelEntityType> _entityTypes = new List<ModelEntityType>();
        private readonly List<ModelEntitySet> _entitySets = new List<ModelEntitySet>();
        private readonly List<ModelAssociationSet> _associationSets = new List<ModelAssociationSet>();

        internal ConceptualModel(string schemaNamespace, string containerName)
        {
            Namespace = schemaNamespace;
            ContainerName = containerName;
            LazyLoadingEnabled = true;
        }

        public string Namespace { get; private set; }
        public string ContainerName { get; set; }
        public bool LazyLoadingEnabled { get; set; }
        public IEnumerable<ModelEntityType> EntityTypes { get { return _entityTypes; } }
        public IEnumerable<ModelEntitySet> EntitySets { get { return _entitySets; } }
        public IEnumerable<ModelAssociationSet> AssociationSets { get { return _associationSets; } }

        public ModelEntityType FindEntityType(string name)
        {
            return _entityTypes.FirstOrDefault(t => string.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        public ModelEntityType GetOrCreateEntityType(string name)
        {
            return GetOrCreateEntityType(name, null);
        }

        /// <summary>
        /// A derived type shares the entity set of its base type.
        /// </summary>
        public ModelEntityType GetOrCreateEntityType(string name, ModelEntityType baseType)
        {
            var entityType = FindEntityType(name);
            if (entityType == null)
            {
                entityType = new ModelEntityType(name, baseType);
                _entityTypes.Add(entityType);
            }
            return entityType;
        }

        public ModelEntitySet GetOrCreateEntitySet(string name)
        {
            var set = _entitySets.FirstOrDefault(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));
            if (set == null)
            {
                set = new ModelEntitySet(name);
                _entitySets.Add(set);
            }
            return set;
        }

        /// <summary>
        /// The set of the given name; else the set of the entity type of the given name, or of its
        /// root base type; else a new set of that name.
        /// </summary>
        public ModelEntitySet GetOrCurrentOrBaseOrCreateEntitySet(string entitySetName, string entityTypeName)
        {
            var set = _entitySets.FirstOrDefault(s => string.Equals(s.Name, entitySetName, StringComparison.OrdinalIgnoreCase));
            if (set != null)
                return set;
            var entityType = FindEntityType(entityTypeName);
            if (entityType != null && entityType.EntitySet != null)
                return entityType.EntitySet;
            return GetOrCreateEntitySet(entitySetName);
        }

        public ModelAssociationSet AddAssociation(string name, ModelEntitySet dependentSet, ModelEntitySet principalSet, ModelEntityType dependentType, ModelEntityType principalType,
            MultiplicityTypeEnum dependentMultiplicity, MultiplicityTypeEnum principalMultiplicity, string dependentNavigationName, string principalNavigationName,
            IEnumerable<Tuple<ModelMemberProperty, ModelMemberProperty>> keys)
        {
            var association = new ModelAssociationSet(name, dependentSet, principalSet, dependentType, principalType, dependentMultiplicity, principalMultiplicity, keys);
            _associationSets.Add(association);
            if (!string.IsNullOrEmpty(dependentNavigationName))
                dependentType.AddNavigationProperty(new ModelNavigationProperty(dependentNavigationName, association, false));
            if (!string.IsNullOrEmpty(principalNavigationName))
                principalType.AddNavigationProperty(new ModelNavigationProperty(principalNavigationName, association, true));
            return association;
        }

        internal XElement ToXml()
        {
            return new XElement(Csdl + "Schema",
                new XAttribute("Namespace", Namespace), new XAttribute("Alias", "Self"),
                new XAttribute(XNamespace.Xmlns + "annotation", Annotation),
                new XElement(Csdl + "EntityContainer", new XAttribute("Name", ContainerName),
                    new XAttribute(Annotation + "LazyLoadingEnabled", LazyLoadingEnabled ? "true" : "false"),
                    _entitySets.Where(s => s.EntityType != null).Select(s => new XElement(Csdl + "EntitySet",
                        new XAttribute("Name", s.Name), new XAttribute("EntityType", "Self." + s.EntityType.Name))),
                    _associationSets.Select(a => a.SetXml(Csdl))),
                _entityTypes.Select(t => t.ToXml(Csdl)),
                _associationSets.Select(a => a.Xml(Csdl)));
        }
    }

    public class ModelEntitySet
    {
        private ModelEntityType _entityType;

        internal ModelEntitySet(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }

        /// <summary>
        /// The CLR type name of the set property of the object context.
        /// </summary>
        public string FullTypeName { get; set; }

        public ModelEntityType EntityType
        {
            get { return _entityType; }
            set
            {
                _entityType = value;
                if (value != null) value.OwnEntitySet = this;
            }
        }
    }

    public class ModelEntityType
    {
        private readonly List<ModelMemberProperty> _members = new List<ModelMemberProperty>();
        private readonly List<ModelNavigationProperty> _navigationProperties = new List<ModelNavigationProperty>();

        internal ModelEntityType(string name, ModelEntityType baseType)
        {
            Name = name;
            BaseType = baseType;
        }

        public string Name { get; private set; }
        public bool IsAbstract { get; set; }
        public ModelEntityType BaseType { get; private set; }

        /// <summary>
        /// The base types, nearest first; empty for a root type.
        /// </summary>
        public IEnumerable<ModelEntityType> BaseTypes
        {
            get
            {
                for (var type = BaseType; type != null; type = type.BaseType)
                    yield return type;
            }
        }

        internal ModelEntitySet OwnEntitySet { get; set; }

        /// <summary>
        /// The set of the type, which is the set of its root type.
        /// </summary>
        public ModelEntitySet EntitySet
        {
            get { return BaseType != null ? BaseType.EntitySet : OwnEntitySet; }
        }

        /// <summary>
        /// The members of the type and of its base types; a member's EntityType tells where it is
        /// declared.
        /// </summary>
        public IEnumerable<ModelMemberProperty> MemberProperties
        {
            get { return BaseType == null ? _members : BaseType.MemberProperties.Concat(_members); }
        }

        public IEnumerable<ModelNavigationProperty> NavigationProperties
        {
            get { return _navigationProperties; }
        }

        public ModelMemberProperty GetMember(string name)
        {
            return MemberProperties.FirstOrDefault(m => string.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        public ModelMemberProperty GetOrCreateMember(string name)
        {
            return GetMember(name) ?? Add(new ModelMemberProperty(name, this));
        }

        public ModelMemberProperty GetOrCreateMember(string name, string typeName, bool nullable)
        {
            var member = GetMember(name);
            if (member != null)
                return member;
            return Add(new ModelMemberProperty(name, this) { TypeName = typeName, Nullable = nullable });
        }

        private ModelMemberProperty Add(ModelMemberProperty member)
        {
            _members.Add(member);
            return member;
        }

        internal void RemoveMember(ModelMemberProperty member)
        {
            _members.Remove(member);
        }

        internal void AddNavigationProperty(ModelNavigationProperty property)
        {
            _navigationProperties.Add(property);
        }

        internal XElement ToXml(XNamespace ns)
        {
            var element = new XElement(ns + "EntityType", new XAttribute("Name", Name),
                BaseType == null ? null : new XAttribute("BaseType", "Self." + BaseType.Name),
                IsAbstract ? new XAttribute("Abstract", "true") : null);
            if (BaseType == null)
                element.Add(new XElement(ns + "Key", _members.Where(m => m.IsKey).Select(m => new XElement(ns + "PropertyRef", new XAttribute("Name", m.Name)))));
            element.Add(_members.Select(m => m.ToXml(ns)));
            element.Add(_navigationProperties.Select(n => n.ToXml(ns)));
            return element;
        }
    }

    public class ModelMemberProperty
    {
        private static readonly Dictionary<Type, string> EdmTypes = new Dictionary<Type, string>
        {
            { typeof(string), "String" }, { typeof(int), "Int32" }, { typeof(short), "Int16" }, { typeof(long), "Int64" },
            { typeof(byte), "Byte" }, { typeof(bool), "Boolean" }, { typeof(decimal), "Decimal" }, { typeof(double), "Double" },
            { typeof(float), "Single" }, { typeof(DateTime), "DateTime" }, { typeof(Guid), "Guid" }, { typeof(byte[]), "Binary" },
            { typeof(DateTimeOffset), "DateTimeOffset" }, { typeof(TimeSpan), "Time" }
        };

        private Type _type;

        internal ModelMemberProperty(string name, ModelEntityType entityType)
        {
            Name = name;
            EntityType = entityType;
            Nullable = true;
        }

        public string Name { get; private set; }

        /// <summary>
        /// The type that declares the member.
        /// </summary>
        public ModelEntityType EntityType { get; private set; }

        public bool IsKey { get; set; }
        public bool Nullable { get; set; }
        public bool FixedLength { get; set; }
        public int MaxLength { get; set; }
        public StoreGeneratedPatternEnum StoreGeneratedPattern { get; set; }
        public ConcurrencyModeEnum ConcurrencyMode { get; set; }

        /// <summary>
        /// The CLR type of the member; setting it also sets the type name (a nullable type by its
        /// underlying type).
        /// </summary>
        public Type Type
        {
            get { return _type; }
            set
            {
                _type = value;
                if (value == null) return;
                var underlying = System.Nullable.GetUnderlyingType(value) ?? value;
                string edmType;
                TypeName = EdmTypes.TryGetValue(underlying, out edmType) ? edmType : underlying.Name;
            }
        }

        public string TypeName { get; set; }

        /// <summary>
        /// Removes the member from its type.
        /// </summary>
        public void Remove()
        {
            EntityType.RemoveMember(this);
        }

        internal XElement ToXml(XNamespace ns)
        {
            return new XElement(ns + "Property", new XAttribute("Name", Name), new XAttribute("Type", TypeName ?? "String"),
                Nullable ? null : new XAttribute("Nullable", "false"),
                MaxLength > 0 ? new XAttribute("MaxLength", MaxLength) : MaxLength == -1 ? new XAttribute("MaxLength", "Max") : null,
                FixedLength ? new XAttribute("FixedLength", "true") : null,
                ConcurrencyMode == ConcurrencyModeEnum.None ? null : new XAttribute("ConcurrencyMode", ConcurrencyMode.ToString()));
        }
    }

    public class ModelNavigationProperty
    {
        internal ModelNavigationProperty(string name, ModelAssociationSet association, bool fromPrincipal)
        {
            Name = name;
            Association = association;
            FromPrincipal = fromPrincipal;
        }

        public string Name { get; private set; }
        public ModelAssociationSet Association { get; private set; }
        public bool FromPrincipal { get; private set; }

        internal XElement ToXml(XNamespace ns)
        {
            return new XElement(ns + "NavigationProperty", new XAttribute("Name", Name),
                new XAttribute("Relationship", "Self." + Association.Name),
                new XAttribute("FromRole", FromPrincipal ? Association.PrincipalRoleName : Association.DependentRoleName),
                new XAttribute("ToRole", FromPrincipal ? Association.DependentRoleName : Association.PrincipalRoleName));
        }
    }

    public class ModelAssociationSet : AssociationSetBase<ModelEntitySet, ModelMemberProperty>
    {
        internal ModelAssociationSet(string name, ModelEntitySet dependentSet, ModelEntitySet principalSet, ModelEntityType dependentType, ModelEntityType principalType,
            MultiplicityTypeEnum dependentMultiplicity, MultiplicityTypeEnum principalMultiplicity, IEnumerable<Tuple<ModelMemberProperty, ModelMemberProperty>> keys)
            : base(name, dependentSet, principalSet, dependentMultiplicity, principalMultiplicity, keys)
        {
            DependentEntityType = dependentType;
            PrincipalEntityType = principalType;
        }

        public ModelEntityType DependentEntityType { get; private set; }
        public ModelEntityType PrincipalEntityType { get; private set; }
        internal string DependentRoleName { get { return DependentRole; } }
        internal string PrincipalRoleName { get { return PrincipalRole; } }

        internal XElement Xml(XNamespace ns)
        {
            return AssociationXml(ns, "Self", DependentEntityType.Name, PrincipalEntityType.Name, m => m.Name);
        }

        internal XElement SetXml(XNamespace ns)
        {
            return AssociationSetXml(ns, "Self", DependentEntitySet.Name, PrincipalEntitySet.Name);
        }
    }
}
