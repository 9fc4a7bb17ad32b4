namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    using System.ComponentModel;
    using System.Configuration;

    using SolraDex.AlyCE.ProjectGenerator.Model;

    /// <summary>
    /// The service project settings.
    /// </summary>
    public class ServiceProjectSettings : ProjectSetting
    {
        #region Constants

        /// <summary>
        /// Generated Config Name property name
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        internal const string GeneratedConfigNamePropertyName = "generatedConfigName";
        #endregion Constants

        /// <summary>
        /// Use this on the getter to declare the value non-mutable.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        /// <returns>Boolean value of IsReadOnly</returns>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        public override bool IsReadOnly()
        {
            return false;
        }

        /// <summary>
        /// Gets or sets the name of the generated config.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Option]
        [DisplayName("Config name")]
        [Description("The name of the generated config file")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(GeneratedConfigNamePropertyName, IsRequired = false)]
        public virtual string GeneratedConfigName
        {
            get
            {
                return (string)this[GeneratedConfigNamePropertyName];
            }

            set
            {
                this[GeneratedConfigNamePropertyName] = value;
            }
        }

        /// <summary>
        /// Gets LockAttributes
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAttributes 
        { 
           get
           {
               return base.LockAttributes;
           }
        }

        /// <summary>
        /// Gets LockAllAttributesExcept
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAllAttributesExcept
        {
            get
            {
                return base.LockAllAttributesExcept;
            }
        }

        /// <summary>
        /// Gets LockElements
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockElements 
        { 
           get
           {
               return base.LockElements;
           }
        }

        /// <summary>
        /// Gets LockAllElementsExcept
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAllElementsExcept
        {
            get
            {
                return base.LockAllElementsExcept;
            }
        }

        /// <summary>
        /// Gets or sets LockItem
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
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

        /// <summary>
        /// Gets ElementInformation
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ElementInformation ElementInformation
        { 
            get
            {
                return base.ElementInformation;
            }
        }

        /// <summary>
        /// Gets CurrentConfiguration
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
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
