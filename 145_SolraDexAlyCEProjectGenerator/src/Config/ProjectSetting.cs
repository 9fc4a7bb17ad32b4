namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Configuration;
    using System.ComponentModel.Design;
    using System.Drawing.Design;
    using SolraDex.AlyCE.ProjectGenerator.Model;

    public class ProjectSetting : ConfigurationElement
    {
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string TargetDirectoryPropertyName = "targetDirectory";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string ReferencesPropertyName = "references";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string ProjectConfigurationsPropertyName = "projectConfigurations";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string StructurePropertyName = "structure";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string PlatformsPropertyName = "projectPlatforms";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string ReferencesDTOPropertyName = "referencesDTO";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(TargetDirectoryPropertyName, IsRequired = true, IsDefaultCollection = false), Description("The ptoject output target directory."), DisplayName("Target Dir")]
        [Option]
        public virtual string TargetDirectory
        {
            get
            {
                return (string) (base[TargetDirectoryPropertyName]);
            }
            set
            {
                base[TargetDirectoryPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(ReferencesPropertyName, IsRequired = false, IsDefaultCollection = false), Description("The References.")]
        [Option]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof (UITypeEditor))]
        public virtual ReferenceCollection References
        {
            get
            {
                return (ReferenceCollection) (base[ReferencesPropertyName]);
            }
            set
            {
                base[ReferencesPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(ProjectConfigurationsPropertyName, IsRequired = false, IsDefaultCollection = false), Description("The ProjectConfigurations.")]
        [Option]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof (UITypeEditor))]
        public virtual ProjectConfigurationCollection ProjectConfigurations
        {
            get
            {
                return (ProjectConfigurationCollection) (base[ProjectConfigurationsPropertyName]);
            }
            set
            {
                base[ProjectConfigurationsPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(StructurePropertyName, IsRequired = false, IsDefaultCollection = false), Description("The Structure.")]
        [Option]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof (UITypeEditor))]
        public virtual StructureCollection Structure
        {
            get
            {
                return (StructureCollection) (base[StructurePropertyName]);
            }
            set
            {
                base[StructurePropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(PlatformsPropertyName, IsRequired = false, IsDefaultCollection = false), Description("The Platforms.")]
        [Option]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof (UITypeEditor))]
        public virtual ProjectPlatformCollection Platforms
        {
            get
            {
                return (ProjectPlatformCollection) (base[PlatformsPropertyName]);
            }
            set
            {
                base[PlatformsPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(ReferencesDTOPropertyName, IsRequired = false, IsDefaultCollection = false), Description("The ReferencesDTO.")]
        [Option]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof (UITypeEditor))]
        public virtual ReferenceCollection ReferencesDTO
        {
            get
            {
                return (ReferenceCollection)(base[ReferencesDTOPropertyName]);
            }
            set
            {
                base[ReferencesDTOPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode", Justification="Generated code.")]
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity", Justification="Generated code.")]
        public override bool IsReadOnly()
        {
            return false;
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAttributes
        {
            get
            {
                return base.LockAttributes;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAllAttributesExcept
        {
            get
            {
                return base.LockAllAttributesExcept;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockElements
        {
            get
            {
                return base.LockElements;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAllElementsExcept
        {
            get
            {
                return base.LockAllElementsExcept;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new bool LockItem
        {
            get
            {
                return base.LockItem;
            }
            set
            {
                base.LockItem = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ElementInformation ElementInformation
        {
            get
            {
                return base.ElementInformation;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new Configuration CurrentConfiguration
        {
            get
            {
                return base.CurrentConfiguration;
            }
        }
    }
}
