using System.CodeDom.Compiler;
using System.Configuration;
using System.ComponentModel;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    public abstract class TeamProjectConfiguration : ConfigurationElement
    {
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        public override bool IsReadOnly()
        {
            return false;
        }

        #region [Declarations]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string LoginPropertyName = "login";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string TeamProjectSettingPropertyName = "teamProjectSetting";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string GenerationSettingsPropertyName = "generationSettings";

        #endregion

        #region [Properties]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Option]
        [Description(@"The Login.")]
        [Browsable(false)]
        [ConfigurationProperty(TeamProjectConfiguration.LoginPropertyName, IsRequired = true, IsKey = false, IsDefaultCollection = false)]
        public virtual TfsLogin Login
        {
            get
            {
                return (TfsLogin)this[TeamProjectConfiguration.LoginPropertyName];
            }
            set
            {
                this[TeamProjectConfiguration.LoginPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Option]
        [Description(@"The TeamProjectSetting.")]
        [Browsable(false)]
        [ConfigurationProperty(TeamProjectConfiguration.TeamProjectSettingPropertyName, IsRequired = true, IsKey = false, IsDefaultCollection = false)]
        public virtual TfsProjectSetting TeamProjectSetting
        {
            get
            {
                return (TfsProjectSetting)this[TeamProjectConfiguration.TeamProjectSettingPropertyName];
            }
            set
            {
                this[TeamProjectConfiguration.TeamProjectSettingPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Option]
        [Description(@"The GenerationSettings.")]
        [Browsable(false)]
        [ConfigurationProperty(TeamProjectConfiguration.GenerationSettingsPropertyName, IsRequired = true, IsKey = false, IsDefaultCollection = false)]
        public virtual CodeGenerationAutomation GenerationSettings
        {
            get
            {
                return (CodeGenerationAutomation)this[TeamProjectConfiguration.GenerationSettingsPropertyName];
            }
            set
            {
                this[TeamProjectConfiguration.GenerationSettingsPropertyName] = value;
            }
        }
        #endregion
    }
}
