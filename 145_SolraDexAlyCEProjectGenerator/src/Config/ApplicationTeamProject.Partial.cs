using System.CodeDom.Compiler;
using System.Configuration;
using System.ComponentModel;
using System.Drawing.Design;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    public class ApplicationTeamProject : TeamProjectConfiguration
    {
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        public override bool IsReadOnly()
        {
            return false;
        }

        #region [Declarations]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string ApplicationNamePropertyName = "applicationName";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string PreBuildLabelFormatPropertyName = "preBuildLabelFormat";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string PostBuildLabelFormatPropertyName = "postBuildLabelFormat";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string GeneratorConfigNamePropertyName = "generatorConfigName";

        #endregion

        #region [Properties]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Description(@"The name of the current Team project, used to switch team projects at runtime.")]
        [DisplayName("Team project alias")]
        [ConfigurationProperty(ApplicationTeamProject.ApplicationNamePropertyName, IsRequired = true, IsKey = true, IsDefaultCollection = false)]
        public virtual string ApplicationName
        {
            get
            {
                return (string)this[ApplicationTeamProject.ApplicationNamePropertyName];
            }
            set
            {
                this[ApplicationTeamProject.ApplicationNamePropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Description(@"The label format defaults is ""Before Compilation on {0:dd.MM.yy} at {0:hh.mm.ss}""")]
        [DisplayName("Pre Build Label")]
        [ConfigurationProperty(ApplicationTeamProject.PreBuildLabelFormatPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = @"Before Compilation on {0:dd.MM.yy} at {0:hh.mm.ss}")]
        public virtual string PreBuildLabelFormat
        {
            get
            {
                return (string)this[ApplicationTeamProject.PreBuildLabelFormatPropertyName];
            }
            set
            {
                this[ApplicationTeamProject.PreBuildLabelFormatPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Description(@"The label format defaults is ""After Compilation on {0:dd.MM.yy} at {0:hh.mm.ss}""")]
        [DisplayName("Post Build Label")]
        [ConfigurationProperty(ApplicationTeamProject.PostBuildLabelFormatPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = @"After Compilation on {0:dd.MM.yy} at {0:hh.mm.ss}")]
        public virtual string PostBuildLabelFormat
        {
            get
            {
                return (string)this[ApplicationTeamProject.PostBuildLabelFormatPropertyName];
            }
            set
            {
                this[ApplicationTeamProject.PostBuildLabelFormatPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.FilteredFileNameEditor, AlyCEGenerator", typeof(UITypeEditor))]
        [FileNameFilter("Configuration files (*.config)|*.config")]
        [Description(@"The Full file name to the application dependent generator config file.")]
        [DisplayName("Generator config")]
        [ConfigurationProperty(ApplicationTeamProject.GeneratorConfigNamePropertyName, IsRequired = true, IsKey = false, IsDefaultCollection = false)]
        public virtual string GeneratorConfigName
        {
            get
            {
                return (string)this[ApplicationTeamProject.GeneratorConfigNamePropertyName];
            }
            set
            {
                this[ApplicationTeamProject.GeneratorConfigNamePropertyName] = value;
            }
        }
        #endregion
    }
}
