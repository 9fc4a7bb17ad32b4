using System.CodeDom.Compiler;
using System.Configuration;
using System.ComponentModel;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    public class InfrastructureTeamProject : TeamProjectConfiguration
    {
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        public override bool IsReadOnly()
        {
            return false;
        }

        #region [Declarations]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        internal const string FrameworkSolutionPropertyName = "frameworkSolution";

        #endregion

        #region [Properties]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.7")]
        [Description(@"The relative path to the framework solution default to ""Infrastructure\SolraDex.AlyCE.sln""")]
        [DisplayName("Framework Solution")]
        [ConfigurationProperty(InfrastructureTeamProject.FrameworkSolutionPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = @"Infrastructure\SolraDex.AlyCE.sln")]
        public virtual string FrameworkSolution
        {
            get
            {
                return (string)this[InfrastructureTeamProject.FrameworkSolutionPropertyName];
            }
            set
            {
                this[InfrastructureTeamProject.FrameworkSolutionPropertyName] = value;
            }
        }
        #endregion
    }
}
