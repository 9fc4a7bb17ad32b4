using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Configuration;
using SolraDex.AlyCE.EdmxGenerator;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Properties;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
	public class EdmxSettings : ConfigurationElement
	{
		#region Override Methods

		/// <summary>
		/// Gets a value indicating whether the element is read-only.
		/// </summary>
		///
		/// <returns>
		/// true if the <see cref="T:System.Configuration.ConfigurationElement"/> object is read-only; otherwise, false.
		/// </returns>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		public override bool IsReadOnly()
		{
			return false;
		}
	
		#endregion


		#region Configuration Names

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string DbProviderPropertyName = "dbProvider";

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string LazyLoadingEnabledPropertyName = "lazyLoadingEnabled";
		
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string ValidateOnBuildPropertyName = "validateOnBuild";
		
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string ProviderManifestTokenPropertyName = "providerManifestToken";
		
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string MetadataArtifactProcessingPropertyName = "metadataArtifactProcessing";
		
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string CodeGenerationStrategyPropertyName = "codeGenerationStrategy";
		
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string ModelNamePropertyName = "modelName";

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string SolutionNamePropertyName = "solutionName";
		
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string ProjectNamePropertyName = "projectName";

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string SchemaNamePropertyName = "schemaName";
		
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string EdmxNamePropertyName = "edmxName";

		#endregion

		/// <summary>
		/// The EF Db provider
		/// </summary>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Option]
		[Description("The EF Db provider, default to \"System.Data.SqlClient\"")]
		[Category("Edmx")]
		[ConfigurationProperty(DbProviderPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = "System.Data.SqlClient")]
		public virtual string DbProvider
		{
			get
			{
				return (string)this[DbProviderPropertyName];
			}
			set
			{
				this[DbProviderPropertyName] = value;
			}
		}
		
		/// <summary>
		/// EDMX setting LazyLoadingEnabled
		/// </summary>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Option]
		[Description("EDMX setting LazyLoadingEnabled, deefault to false")]
		[Category("Edmx")]
		[ConfigurationProperty(LazyLoadingEnabledPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = false)]
		public virtual bool LazyLoadingEnabled { get { return (bool)this[LazyLoadingEnabledPropertyName]; } set { this[LazyLoadingEnabledPropertyName] = value; } }

		/// <summary>
		/// EDMX setting ValidateOnBuild
		/// </summary>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Option]
		[Description("EDMX setting ValidateOnBuild, default to false")]
		[Category("Projects")]
		[ConfigurationProperty(ValidateOnBuildPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = false)]
		public virtual bool ValidateOnBuild { get { return (bool)this[ValidateOnBuildPropertyName]; } set { this[ValidateOnBuildPropertyName] = value; } }

		/// <summary>
		/// EDMX setting ProviderManifestToken
		/// </summary>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Option]
		[Description("EDMX setting ProviderManifestToken, default to \"2008\"")]
		[Category("Edmx")]
		[ConfigurationProperty(ProviderManifestTokenPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = "2008")]
		public virtual string ProviderManifestToken { get { return (string)this[ProviderManifestTokenPropertyName]; } set { this[ProviderManifestTokenPropertyName] = value; } }
		
		/// <summary>
		/// EDMX setting MetadataArtifactProcessing
		/// </summary>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Option]
		[Description("EDMX setting MetadataArtifactProcessing default to \"EmbedInOutputAssembly\"")]
		[Category("Edmx")]
		[ConfigurationProperty(MetadataArtifactProcessingPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = MetadataArtifactProcessing.EmbedInOutputAssembly)]
		public virtual MetadataArtifactProcessing MetadataArtifactProcessing { get { return (MetadataArtifactProcessing)this[MetadataArtifactProcessingPropertyName]; } set { this[MetadataArtifactProcessingPropertyName] = value; } }
		
		/// <summary>
		/// EDMX setting CodeGenerationStrategy
		/// </summary>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Option]
		[Description("EDMX setting CodeGenerationStrategy, default \"Default\"")]
		[Category("Edmx")]
		[ConfigurationProperty(CodeGenerationStrategyPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = CodeGenerationStrategy.Default)]
		public virtual CodeGenerationStrategy CodeGenerationStrategy { get { return (CodeGenerationStrategy)this[CodeGenerationStrategyPropertyName]; } set { this[CodeGenerationStrategyPropertyName] = value; } }
		
		/// <summary>
		/// EDMX model name
		/// </summary>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Option]
		[Description("EDMX model name, default to \"eNetModel\"")]
		[Category("Edmx")]
		[ConfigurationProperty(ModelNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = "eNetModel")]
		public virtual string ModelName { get { return (string)this[ModelNamePropertyName]; } set { this[ModelNamePropertyName] = value; } }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("EDMX solution name, default is \"SolraDex.AlyCE.Context\"")]
        [Category("Edmx")]
        [DisplayName("Solution Name")]
        [ConfigurationProperty(SolutionNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = "SolraDex.AlyCE.Context")]
        public virtual string SolutionName { get { return (string)this[SolutionNamePropertyName]; } set { this[SolutionNamePropertyName] = value; } }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("EDMX project name, default is \"SolraDex.AlyCE.Context\"")]
        [Category("Projects")]
        [DisplayName("Project Name")]
        [ConfigurationProperty(ProjectNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = "SolraDex.AlyCE.Context")]
        public virtual string ProjectName { get { return (string)this[ProjectNamePropertyName]; } set { this[ProjectNamePropertyName] = value; } }

        /// <summary>
        /// EDMX setting SchemaName
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Option]
		[Description("EDMX setting SchemaName, default to \"dbo\"")]
		[Category("Edmx")]
		[ConfigurationProperty(SchemaNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = "dbo")]
		public virtual string SchemaName { get { return (string)this[SchemaNamePropertyName]; } set { this[SchemaNamePropertyName] = value; } }
		
		/// <summary>
		/// EDMX file name
		/// </summary>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Option]
		[Description("EDMX file name, default to \"eNet.edmx\"")]
		[Category("Edmx")]
		[ConfigurationProperty(EdmxNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = "eNet.edmx")]
		public virtual string EdmxName { get { return (string)this[EdmxNamePropertyName]; } set { this[EdmxNamePropertyName] = value; } }

		#region Hidden Properties

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new ConfigurationLockCollection LockAttributes { get { return base.LockAttributes; } }

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new ConfigurationLockCollection LockAllAttributesExcept { get { return base.LockAllAttributesExcept; } }

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new ConfigurationLockCollection LockElements { get { return base.LockElements; } }

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new ConfigurationLockCollection LockAllElementsExcept { get { return base.LockAllElementsExcept; } }

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new bool LockItem { get { return base.LockItem; } set { base.LockItem = value; } }

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new ElementInformation ElementInformation { get { return base.ElementInformation; } }

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new Configuration CurrentConfiguration { get { return base.CurrentConfiguration; } }

		#endregion
	}
}
