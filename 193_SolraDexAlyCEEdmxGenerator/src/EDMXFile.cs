using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace SolraDex.AlyCE.EdmxGenerator
{
    /// <summary>
    /// An Entity Data Model file: the conceptual model, the storage model, the mapping between them
    /// and the designer options. Save writes the EDMX 2.0 XML.
    /// </summary>
    public class EDMXFile
    {
        private static readonly XNamespace Edmx = "http://schemas.microsoft.com/ado/2008/10/edmx";

        public EDMXFile(string modelName, string dbProvider, string providerManifestToken, EntityFrameworkVersion version)
        {
            if (string.IsNullOrEmpty(modelName)) throw new ArgumentNullException("modelName");
            ModelName = modelName;
            Version = version;
            StorageModel = new StorageModel(modelName + ".Store", modelName + "StoreContainer", dbProvider, providerManifestToken);
            ConceptualModel = new ConceptualModel(modelName, modelName + "Entities");
            CSMapping = new CSMapping(this);
            Designer = new DesignerInfo();
        }

        public string ModelName { get; private set; }
        public EntityFrameworkVersion Version { get; private set; }
        public ConceptualModel ConceptualModel { get; private set; }
        public StorageModel StorageModel { get; private set; }
        public CSMapping CSMapping { get; private set; }
        public DesignerInfo Designer { get; private set; }

        public XDocument ToXml()
        {
            return new XDocument(
                new XDeclaration("1.0", "utf-8", null),
                new XElement(Edmx + "Edmx", new XAttribute("Version", "2.0"), new XAttribute(XNamespace.Xmlns + "edmx", Edmx),
                    new XElement(Edmx + "Runtime",
                        new XElement(Edmx + "StorageModels", StorageModel.ToXml()),
                        new XElement(Edmx + "ConceptualModels", ConceptualModel.ToXml()),
                        new XElement(Edmx + "Mappings", CSMapping.ToXml())),
                    Designer.ToXml(Edmx)));
        }

        public void Save(string fileName)
        {
            ToXml().Save(fileName);
        }
    }

    public class DesignerInfo
    {
        public DesignerInfo()
        {
            Connection = new DesignerConnection();
            Option = new DesignerOption();
        }

        public DesignerConnection Connection { get; private set; }
        public DesignerOption Option { get; private set; }

        internal XElement ToXml(XNamespace edmx)
        {
            return new XElement(edmx + "Designer",
                new XElement(edmx + "Connection", new XElement(edmx + "DesignerInfoPropertySet",
                    Property(edmx, "MetadataArtifactProcessing", Connection.MetadataArtifactProcessing.ToString()))),
                new XElement(edmx + "Options", new XElement(edmx + "DesignerInfoPropertySet",
                    Property(edmx, "ValidateOnBuild", Option.ValidateOnBuild ? "true" : "false"),
                    Property(edmx, "EnablePluralization", Option.EnablePluralization ? "True" : "False"),
                    Property(edmx, "CodeGenerationStrategy", Option.CodeGenerationStrategy == CodeGenerationStrategy.None ? "None" : "Default"))));
        }

        private static XElement Property(XNamespace edmx, string name, string value)
        {
            return new XElement(edmx + "DesignerProperty", new XAttribute("Name", name), new XAttribute("Value", value));
        }
    }

    public class DesignerConnection
    {
        public MetadataArtifactProcessing MetadataArtifactProcessing { get; set; }
    }

    public class DesignerOption
    {
        public bool EnablePluralization { get; set; }
        public bool ValidateOnBuild { get; set; }
        public CodeGenerationStrategy CodeGenerationStrategy { get; set; }
    }

    /// <summary>
    /// Ends and keys shared by the association sets of both models.
    /// </summary>
    public abstract class AssociationSetBase<TSet, TMember>
    {
        protected AssociationSetBase(string name, TSet dependentSet, TSet principalSet, MultiplicityTypeEnum dependentMultiplicity, MultiplicityTypeEnum principalMultiplicity, IEnumerable<Tuple<TMember, TMember>> keys)
        {
            Name = name;
            DependentEntitySet = dependentSet;
            PrincipalEntitySet = principalSet;
            DependentMultiplicity = dependentMultiplicity;
            PrincipalMultiplicity = principalMultiplicity;
            Keys = keys == null ? new List<Tuple<TMember, TMember>>() : keys.ToList();
        }

        public string Name { get; private set; }
        public TSet DependentEntitySet { get; private set; }
        public TSet PrincipalEntitySet { get; private set; }
        public MultiplicityTypeEnum DependentMultiplicity { get; private set; }
        public MultiplicityTypeEnum PrincipalMultiplicity { get; private set; }

        /// <summary>
        /// Pairs of (dependent member, principal member).
        /// </summary>
        public IList<Tuple<TMember, TMember>> Keys { get; private set; }

        /// <summary>
        /// What deleting the principal does to the dependents.
        /// </summary>
        public DeleteActionEnum ToDeleteAction { get; set; }

        protected string DependentRole { get { return Name + "_Dependent"; } }
        protected string PrincipalRole { get { return Name + "_Principal"; } }

        /// <summary>
        /// The multiplicity written on the dependent end.
        /// </summary>
        protected virtual string DependentEnd
        {
            get { return DependentMultiplicity.ToEdmx(); }
        }

        protected XElement AssociationXml(XNamespace ns, string schemaAlias, string dependentType, string principalType, Func<TMember, string> memberName)
        {
            var principalEnd = new XElement(ns + "End", new XAttribute("Role", PrincipalRole), new XAttribute("Type", schemaAlias + "." + principalType), new XAttribute("Multiplicity", PrincipalMultiplicity.ToEdmx()));
            if (ToDeleteAction == DeleteActionEnum.Cascade)
                principalEnd.Add(new XElement(ns + "OnDelete", new XAttribute("Action", "Cascade")));
            var association = new XElement(ns + "Association", new XAttribute("Name", Name),
                principalEnd,
                new XElement(ns + "End", new XAttribute("Role", DependentRole), new XAttribute("Type", schemaAlias + "." + dependentType), new XAttribute("Multiplicity", DependentEnd)));
            if (Keys.Count > 0)
            {
                association.Add(new XElement(ns + "ReferentialConstraint",
                    new XElement(ns + "Principal", new XAttribute("Role", PrincipalRole), Keys.Select(k => new XElement(ns + "PropertyRef", new XAttribute("Name", memberName(k.Item2))))),
                    new XElement(ns + "Dependent", new XAttribute("Role", DependentRole), Keys.Select(k => new XElement(ns + "PropertyRef", new XAttribute("Name", memberName(k.Item1)))))));
            }
            return association;
        }

        protected XElement AssociationSetXml(XNamespace ns, string schemaAlias, string dependentSetName, string principalSetName)
        {
            return new XElement(ns + "AssociationSet", new XAttribute("Name", Name), new XAttribute("Association", schemaAlias + "." + Name),
                new XElement(ns + "End", new XAttribute("Role", PrincipalRole), new XAttribute("EntitySet", principalSetName)),
                new XElement(ns + "End", new XAttribute("Role", DependentRole), new XAttribute("EntitySet", dependentSetName)));
        }
    }
}
