namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    using SolraDex.AlyCE.ProjectGenerator.Model;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Configuration;
    
    
    [DisplayName("Compilation")]
    public class BuildSection : System.Configuration.ConfigurationSection
    {
        
        #region Fields
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string TargetPropertyName = "target";
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string BuildConfigurationPropertyName = "buildConfiguration";
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string PlatformPropertyName = "platform";

        internal const string XmlnsPropertyName = "xmlns";
        internal const string BuildSectionName = "buildSection";

        #endregion
        
        #region Constructors
        #endregion
        
        #region Properties
        /// <summary>
        /// This property supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        public override bool IsReadOnly() {
            return false;
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [Option]        
        [ConfigurationProperty(TargetPropertyName, DefaultValue = "Build", IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        [Description("The build target, default to \"Build\"")]
        public virtual string Target {
            get {
                return ((string)(this[TargetPropertyName]));
            }
            set {
                this[TargetPropertyName] = value;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [Option]        
        [ConfigurationProperty(BuildConfigurationPropertyName, DefaultValue = "Debug", IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        [Description("The build configuration, default to \"Debug\"")]
        public virtual string BuildConfiguration {
            get {
                return ((string)(this[BuildConfigurationPropertyName]));
            }
            set {
                this[BuildConfigurationPropertyName] = value;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [Option]        
        [ConfigurationProperty(PlatformPropertyName, DefaultValue = "AnyCPU", IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        [Description("The build platform, default to \"AnyCPU\"")]
        public virtual string Platform {
            get {
                return ((string)(this[PlatformPropertyName]));
            }
            set {
                this[PlatformPropertyName] = value;
            }
        }
        
        [ConfigurationProperty(XmlnsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]        
        [Browsable(false)]
        [Exclude]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public string Xmlns {
            get {
                return ((string)(this[XmlnsPropertyName]));
            }
        }

        public static BuildSection Instance
        {
            get
            {
                return ConfigHelper.GetApplicationConfigSection<BuildSection>(BuildSectionName);
            }
        }

        #endregion
        
        #region Methods
        #endregion
        
        #region New Public Members
        #endregion
        
        #region Overriden Members
        #endregion

        #region EntLib Design-Time Support
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new SectionInformation SectionInformation {
            get {
                return base.SectionInformation;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAttributes {
            get {
                return base.LockAttributes;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAllAttributesExcept {
            get {
                return base.LockAllAttributesExcept;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockElements {
            get {
                return base.LockElements;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAllElementsExcept {
            get {
                return base.LockAllElementsExcept;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new bool LockItem {
            get {
                return base.LockItem;
            }
            set {
                base.LockItem = value;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.ElementInformation ElementInformation {
            get {
                return base.ElementInformation;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.Configuration CurrentConfiguration {
            get {
                return base.CurrentConfiguration;
            }
        }
        #endregion
    }
}
