using System.CodeDom.Compiler;
using System.Configuration;
using System.ComponentModel;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    public class CodeGenerationAutomation : ConfigurationElement
    {
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        public override bool IsReadOnly()
        {
            return false;
        }

        #region [Declarations]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string GenerationDirectoryPropertyName = "generationDirectory";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string GenerationWorkspaceNamePropertyName = "generationWorkspaceName";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string WorkingWorkspaceNamePropertyName = "workingWorkspaceName";

        #endregion

        #region [Properties]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Option]
        [Description(@"The directory used for the code generation default to ""C:\Builds\""")]
        [DisplayName("Generation Dir")]
        [ConfigurationProperty(CodeGenerationAutomation.GenerationDirectoryPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = @"C:\Builds\")]
        public virtual string GenerationDirectory
        {
            get
            {
                return (string)this[CodeGenerationAutomation.GenerationDirectoryPropertyName];
            }
            set
            {
                this[CodeGenerationAutomation.GenerationDirectoryPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Option]
        [Description(@"The workspace name defaults to ""AlyCEBuildWorkspace""")]
        [DisplayName("Workspace Name")]
        [ConfigurationProperty(CodeGenerationAutomation.GenerationWorkspaceNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = @"AlyCEBuildWorkspace")]
        public virtual string GenerationWorkspaceName
        {
            get
            {
                return (string)this[CodeGenerationAutomation.GenerationWorkspaceNamePropertyName];
            }
            set
            {
                this[CodeGenerationAutomation.GenerationWorkspaceNamePropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Option]
        [Description(@"The name of the default workspace, default to ""%MachineName%""")]
        [DisplayName("Working Workspace")]
        [ConfigurationProperty(CodeGenerationAutomation.WorkingWorkspaceNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = null)]
        public virtual string WorkingWorkspaceName
        {
            get
            {
                return (string)this[CodeGenerationAutomation.WorkingWorkspaceNamePropertyName];
            }
            set
            {
                this[CodeGenerationAutomation.WorkingWorkspaceNamePropertyName] = value;
            }
        }
        #endregion
    }
}
