using System.CodeDom.Compiler;
using System.Configuration;
using System.ComponentModel;
using System.Drawing.Design;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    public class ApplicationTeamProjectSettings : ConfigurationElement
    {
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        public override bool IsReadOnly()
        {
            return false;
        }

        #region [Declarations]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string CurrentTeamProjectPropertyName = "currentTeamProject";

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string ApplicationsPropertyName = "applications";

        #endregion

        #region [Properties]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.CurrentTeamProjectEditor, AlyCEGenerator", typeof(UITypeEditor))]
        [Description(@"The name of the team project we are currently working on.")]
        [DisplayName("Current team project")]
        [ConfigurationProperty(ApplicationTeamProjectSettings.CurrentTeamProjectPropertyName, IsRequired = true, IsKey = false, IsDefaultCollection = false)]
        public virtual string CurrentTeamProject
        {
            get
            {
                return (string)this[ApplicationTeamProjectSettings.CurrentTeamProjectPropertyName];
            }
            set
            {
                this[ApplicationTeamProjectSettings.CurrentTeamProjectPropertyName] = value;
            }
        }

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Option]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof(UITypeEditor))]
        [Description(@"A collections of application team projects settings.")]
        [DisplayName("Applications Team Projects")]
        [ConfigurationProperty(ApplicationTeamProjectSettings.ApplicationsPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
        public virtual ApplicationTeamProjectCollection Applications
        {
            get
            {
                return (ApplicationTeamProjectCollection)this[ApplicationTeamProjectSettings.ApplicationsPropertyName];
            }
            set
            {
                this[ApplicationTeamProjectSettings.ApplicationsPropertyName] = value;
            }
        }
        #endregion
    }
}
