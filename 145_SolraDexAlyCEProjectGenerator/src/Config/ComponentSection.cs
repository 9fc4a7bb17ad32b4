namespace SolraDex.AlyCE.ProjectGenerator.Config
{
using System;
using System.Configuration;
using System.ComponentModel;
using SolraDex.AlyCE.ProjectGenerator.Model;
    /// <summary>
    /// Summary description for ComponentSection.
    /// </summary>
    [DisplayName("Components")]
    public class ComponentSection : ConfigurationSection
    {

#region Constructors

		  /// <summary>
		  /// Initializes a new instance of <see cref="ComponentSection"/>.
		  /// </summary>
			   public ComponentSection()
		  {
		  }

#endregion

#region Public methods

    	    /// <summary>
    	    ///   Indicates whether the configuration section is read-only.
    	    /// </summary>
    	    /// <returns>
    	    ///   true to specify that the section is read-only; otherwise, false.
    	    /// </returns>
            [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
	public override bool IsReadOnly()
	{
		return false;
	}


#endregion

#region Public properties

        /// <summary>
        /// The output dir for component generation.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The output dir for component generation, default to \"Application\"")]
        [DisplayName("Output Dir")]
        [ConfigurationProperty(OutputDirPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false, DefaultValue="Application")]
        public virtual string OutputDir
		{
		   get
		   {
			   return (string)this[OutputDirPropertyName];
		   }
		  set
		  {
			  this[OutputDirPropertyName] = (string)value;
		  }
        }
        /// <summary>
        /// The ServerProjectSetting.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The ServerProjectSetting.")]
        [Browsable(false)]
        [Category("Server")]
        [DisplayName("Server Project Settings")]
        [ConfigurationProperty(ServerProjectSettingPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual ProjectSetting ServerProjectSetting
		{
		   get
		   {
			   return (ProjectSetting)this[ServerProjectSettingPropertyName];
		   }
		  set
		  {
			  this[ServerProjectSettingPropertyName] = (ProjectSetting)value;
		  }
        }
        /// <summary>
        /// The WebApiProjectSetting.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The WebApiProjectSetting.")]
        [Browsable(false)]
        [Category("Server")]
        [DisplayName("WebApi Project Settings")]
        [ConfigurationProperty(WebApiProjectSettingPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual ProjectSettingWithDTO WebApiProjectSetting
		{
		   get
		   {
			   return (ProjectSettingWithDTO)this[WebApiProjectSettingPropertyName];
		   }
		  set
		  {
			  this[WebApiProjectSettingPropertyName] = (ProjectSettingWithDTO)value;
		  }
        }
        /// <summary>
        /// The UnitTestServerProjectSetting.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The UnitTestServerProjectSetting.")]
        [Browsable(false)]
        [Category("UnitTest")]
        [DisplayName("Unit Test Server Project Settings")]
        [ConfigurationProperty(UnitTestServerProjectSettingPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual ProjectSetting UnitTestServerProjectSetting
		{
		   get
		   {
			   return (ProjectSetting)this[UnitTestServerProjectSettingPropertyName];
		   }
		  set
		  {
			  this[UnitTestServerProjectSettingPropertyName] = (ProjectSetting)value;
		  }
        }
        /// <summary>
        /// The UnitTestWebApiProjectSetting.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The UnitTestWebApiProjectSetting.")]
        [Browsable(false)]
        [Category("UnitTest")]
        [DisplayName("Unit Test WebApi Project Settings")]
        [ConfigurationProperty(UnitTestWebApiProjectSettingPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual ProjectSetting UnitTestWebApiProjectSetting
		{
		   get
		   {
			   return (ProjectSetting)this[UnitTestWebApiProjectSettingPropertyName];
		   }
		  set
		  {
			  this[UnitTestWebApiProjectSettingPropertyName] = (ProjectSetting)value;
		  }
        }
        /// <summary>
        /// The DalSettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The DalSettings.")]
        [Browsable(false)]
        [DisplayName("Dal Settings")]
        [ConfigurationProperty(DalSettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual DalSettings DalSettings
		{
		   get
		   {
			   return (DalSettings)this[DalSettingsPropertyName];
		   }
		  set
		  {
			  this[DalSettingsPropertyName] = (DalSettings)value;
		  }
        }
        /// <summary>
        /// The BizSettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The BizSettings.")]
        [Browsable(false)]
        [DisplayName("Biz Settings")]
        [ConfigurationProperty(BizSettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual BizSettings BizSettings
		{
		   get
		   {
			   return (BizSettings)this[BizSettingsPropertyName];
		   }
		  set
		  {
			  this[BizSettingsPropertyName] = (BizSettings)value;
		  }
        }
        /// <summary>
        /// The EntitySettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The EntitySettings.")]
        [Browsable(false)]
        [DisplayName("Entity Settings")]
        [ConfigurationProperty(EntitySettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual EntitySettings EntitySettings
		{
		   get
		   {
			   return (EntitySettings)this[EntitySettingsPropertyName];
		   }
		  set
		  {
			  this[EntitySettingsPropertyName] = (EntitySettings)value;
		  }
        }
        /// <summary>
        /// The LongOperationDalSettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The LongOperationDalSettings.")]
        [Browsable(false)]
        [DisplayName("Long Operation Dal Settings")]
        [ConfigurationProperty(LongOperationDalSettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual DalSettings LongOperationDalSettings
		{
		   get
		   {
			   return (DalSettings)this[LongOperationDalSettingsPropertyName];
		   }
		  set
		  {
			  this[LongOperationDalSettingsPropertyName] = (DalSettings)value;
		  }
        }
        /// <summary>
        /// The LongOperationBizSettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The LongOperationBizSettings.")]
        [Browsable(false)]
        [DisplayName("Long Operation Biz Settings")]
        [ConfigurationProperty(LongOperationBizSettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual BizSettings LongOperationBizSettings
		{
		   get
		   {
			   return (BizSettings)this[LongOperationBizSettingsPropertyName];
		   }
		  set
		  {
			  this[LongOperationBizSettingsPropertyName] = (BizSettings)value;
		  }
        }
        /// <summary>
        /// The LongOperationServerReferences.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Description("The LongOperationServerReferences.")]
        [Browsable(false)]
        [DisplayName("Long Operation Server References")]
        [ConfigurationProperty(LongOperationServerReferencesPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual ReferenceCollection LongOperationServerReferences
		{
		   get
		   {
			   return (ReferenceCollection)this[LongOperationServerReferencesPropertyName];
		   }
		  set
		  {
			  this[LongOperationServerReferencesPropertyName] = (ReferenceCollection)value;
		  }
        }
        /// <summary>
        /// The LongOperationClientReferences.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Description("The LongOperationClientReferences.")]
        [Browsable(false)]
        [DisplayName("Long Operation Client References")]
        [ConfigurationProperty(LongOperationClientReferencesPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual ReferenceCollection LongOperationClientReferences
		{
		   get
		   {
			   return (ReferenceCollection)this[LongOperationClientReferencesPropertyName];
		   }
		  set
		  {
			  this[LongOperationClientReferencesPropertyName] = (ReferenceCollection)value;
		  }
        }
        /// <summary>
        /// The ControllerSettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The ControllerSettings.")]
        [Browsable(false)]
        [DisplayName("API Controller Settings")]
        [ConfigurationProperty(ControllerSettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual ControllerSettings ControllerSettings
		{
		   get
		   {
			   return (ControllerSettings)this[ControllerSettingsPropertyName];
		   }
		  set
		  {
			  this[ControllerSettingsPropertyName] = (ControllerSettings)value;
		  }
        }
        /// <summary>
        /// The MetadataSettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The MetadataSettings.")]
        [Browsable(false)]
        [DisplayName("API Metadata Settings")]
        [ConfigurationProperty(MetadataSettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual MetadataSettings MetadataSettings
		{
		   get
		   {
			   return (MetadataSettings)this[MetadataSettingsPropertyName];
		   }
		  set
		  {
			  this[MetadataSettingsPropertyName] = (MetadataSettings)value;
		  }
        }
        /// <summary>
        /// The ManagerSettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The ManagerSettings.")]
        [Browsable(false)]
        [DisplayName("API Manager Settings")]
        [ConfigurationProperty(ManagerSettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual ManagerSettings ManagerSettings
		{
		   get
		   {
			   return (ManagerSettings)this[ManagerSettingsPropertyName];
		   }
		  set
		  {
			  this[ManagerSettingsPropertyName] = (ManagerSettings)value;
		  }
        }
        /// <summary>
        /// The ProfileSettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The ProfileSettings.")]
        [Browsable(false)]
        [DisplayName("API Profile Settings")]
        [ConfigurationProperty(ProfileSettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual ProfileSettings ProfileSettings
		{
		   get
		   {
			   return (ProfileSettings)this[ProfileSettingsPropertyName];
		   }
		  set
		  {
			  this[ProfileSettingsPropertyName] = (ProfileSettings)value;
		  }
        }
        /// <summary>
        /// The DTOSettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The DTOSettings.")]
        [Browsable(false)]
        [DisplayName("API DTO Settings")]
        [ConfigurationProperty(DTOSettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual DTOSettings DTOSettings
		{
		   get
		   {
			   return (DTOSettings)this[DTOSettingsPropertyName];
		   }
		  set
		  {
			  this[DTOSettingsPropertyName] = (DTOSettings)value;
		  }
        }
        /// <summary>
        /// The IndicatorServerSettings.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [Description("The IndicatorServerSettings.")]
        [Browsable(false)]
        [DisplayName("Indicator server settings")]
        [ConfigurationProperty(IndicatorServerSettingsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual IndicatorServerSettings IndicatorServerSettings
		{
		   get
		   {
			   return (IndicatorServerSettings)this[IndicatorServerSettingsPropertyName];
		   }
		  set
		  {
			  this[IndicatorServerSettingsPropertyName] = (IndicatorServerSettings)value;
		  }
        }
        /// <summary>
        /// The Xmlns.
        /// </summary>
		[ConfigurationProperty(XmlnsPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
		[Browsable(false)]
		[Exclude]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public String Xmlns
	    {
	       get
	       {
		       return (String) this[XmlnsPropertyName];
	       }
	    }
#endregion
        #region Instance

        /// <summary>
        /// The name of this section in the app.config.
        /// </summary>
        internal const string ComponentSectionName = "componentSection";

        /// <summary>
        /// Gets the <see cref="ComponentSection"/> instance.
        /// </summary>
        public static ComponentSection Instance
        {
            get { return ConfigHelper.GetApplicationConfigSection<ComponentSection>(ComponentSectionName); }
        }
        #endregion
        #region Public Properties

        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.SectionInformation SectionInformation
        {
            get { return base.SectionInformation; }
        }

        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.ConfigurationLockCollection LockAttributes
        {
            get { return base.LockAttributes; }
        }

        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.ConfigurationLockCollection LockAllAttributesExcept
        {
            get { return base.LockAllAttributesExcept; }
        }

        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.ConfigurationLockCollection LockElements
        {
            get { return base.LockElements; }
        }

        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.ConfigurationLockCollection LockAllElementsExcept
        {
            get { return base.LockAllElementsExcept; }
        }

        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new bool LockItem
        {
            get { return base.LockItem; }
            set { base.LockItem = value; }
        }

        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.ElementInformation ElementInformation
        {
            get { return base.ElementInformation; }
        }

        [System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.Configuration CurrentConfiguration
        {
            get { return base.CurrentConfiguration; }
        }
        #endregion
    #region Consts
		/// <summary>The name of the OutputDir property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string OutputDirPropertyName = "outputDir";

        /// <summary>The name of the ServerProjectSetting property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string ServerProjectSettingPropertyName = "serverProjectSetting";

        /// <summary>The name of the WebApiProjectSetting property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string WebApiProjectSettingPropertyName = "webApiProjectSetting";

        /// <summary>The name of the UnitTestServerProjectSetting property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string UnitTestServerProjectSettingPropertyName = "unitTestServerProjectSetting";

        /// <summary>The name of the UnitTestWebApiProjectSetting property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string UnitTestWebApiProjectSettingPropertyName = "unitTestWebApiProjectSetting";

        /// <summary>The name of the DalSettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string DalSettingsPropertyName = "dalSettings";

        /// <summary>The name of the BizSettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string BizSettingsPropertyName = "bizSettings";

        /// <summary>The name of the EntitySettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string EntitySettingsPropertyName = "entitySettings";

        /// <summary>The name of the LongOperationDalSettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string LongOperationDalSettingsPropertyName = "longOperationDalSettings";

        /// <summary>The name of the LongOperationBizSettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string LongOperationBizSettingsPropertyName = "longOperationBizSettings";

        /// <summary>The name of the LongOperationServerReferences property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string LongOperationServerReferencesPropertyName = "longOperationServerReferences";

        /// <summary>The name of the LongOperationClientReferences property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string LongOperationClientReferencesPropertyName = "longOperationClientReferences";

        /// <summary>The name of the ControllerSettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string ControllerSettingsPropertyName = "controllerSettings";

        /// <summary>The name of the MetadataSettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string MetadataSettingsPropertyName = "metadataSettings";

        /// <summary>The name of the ManagerSettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string ManagerSettingsPropertyName = "managerSettings";

        /// <summary>The name of the ProfileSettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string ProfileSettingsPropertyName = "profileSettings";

        /// <summary>The name of the DTOSettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string DTOSettingsPropertyName = "dtoSettings";

        /// <summary>The name of the IndicatorServerSettings property.</summary>
		[System.CodeDom.Compiler.GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		  internal const string IndicatorServerSettingsPropertyName = "indicatorServerSettings";

		  /// <summary>The name of the Xmlns property.</summary>
		  internal const String XmlnsPropertyName = "xmlns";
      #endregion
    }
}
