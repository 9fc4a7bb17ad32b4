namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    using SolraDex.AlyCE.ProjectGenerator.Model;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Configuration;
    
    
    public class PlatformElement : System.Configuration.ConfigurationElement
    {
        
        #region Fields
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string TypePropertyName = "type";
        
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
        [ConfigurationProperty(TypePropertyName, DefaultValue = PlatformType.AnyCPU, IsRequired=true, IsKey=true, IsDefaultCollection=false)]
        [Description("The platform type, applies to project and solution, default to \"Any CPU\"")]
        public virtual PlatformType Type {
            get {
                return ((PlatformType)(this[TypePropertyName]));
            }
            set {
                this[TypePropertyName] = value;
            }
        }
        #endregion
        
        #region Methods
        #endregion
        
        #region New Public Members
        #endregion
        
        #region Overriden Members
        
        public override string ToString()
        {
            return Type.ToString();
        }
        #endregion

        #region EntLib Design-Time Support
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
