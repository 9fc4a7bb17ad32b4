using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Configuration;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
	[DisplayName("Custom commands")]
	public class ShellCommandSection : ConfigurationSection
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
		internal const string ShellCommandsPropertyName = "shellCommands";
		
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		internal const string VariablesPropertyName = "variables";

		internal const string XmlnsPropertyName = "xmlns";

		internal const string ShellCommandsSectionName = "shellCommandSection";
		#endregion

		/// <summary>
		/// All the commands that will be executed
		/// </summary>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Option]
		[Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof(System.Drawing.Design.UITypeEditor))]
		[Description("All the commands that will be executed")]
		[Category("Commands")]
		[DisplayName("Commands")]
		[ConfigurationProperty(ShellCommandsPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual SolraDex.AlyCE.ProjectGenerator.Config.CommandsCollection ShellCommands { get { return (SolraDex.AlyCE.ProjectGenerator.Config.CommandsCollection)this[ShellCommandsPropertyName]; } set { this[ShellCommandsPropertyName] = value; } }
		
		/// <summary>
		/// Custom commands variables
		/// </summary>
		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
		[Description("Custom commands variables")]
		[DisplayName("Variables")]
		[ConfigurationProperty(VariablesPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual SolraDex.AlyCE.ProjectGenerator.Config.EnvironmentVariables Variables { get { return (SolraDex.AlyCE.ProjectGenerator.Config.EnvironmentVariables)this[VariablesPropertyName]; } set { this[VariablesPropertyName] = value; } }

		[ConfigurationProperty(XmlnsPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		[Browsable(false), Exclude, EditorBrowsable(EditorBrowsableState.Never)]
		public string Xmlns
		{
			get { return (string)this[XmlnsPropertyName]; }
		}


		public static ShellCommandSection Instance
		{
			get
			{
				return ConfigHelper.GetApplicationConfigSection<ShellCommandSection>(ShellCommandsSectionName);
			}
		}

		#region Hidden Properties

		[GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new SectionInformation SectionInformation { get { return base.SectionInformation; } }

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
