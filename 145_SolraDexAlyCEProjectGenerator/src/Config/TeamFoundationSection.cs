using System.ComponentModel;
using System.Configuration;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    /// <summary>
    /// Source control settings of the executable's config: the application team projects (the
    /// current one names the generator config) and the infrastructure team project.
    /// </summary>
    [DisplayName("Team Foundation")]
    public class TeamFoundationSection : ConfigurationSection
    {
        internal const string TeamFoundationSectionName = "teamFoundationSection";
        internal const string ApplicationSettingsPropertyName = "applicationSettings";
        internal const string InfrastructureSettingsPropertyName = "infrastructureSettings";

        public override bool IsReadOnly()
        {
            return false;
        }

        public static TeamFoundationSection Instance
        {
            get { return ConfigHelper.GetConfigSection<TeamFoundationSection>(TeamFoundationSectionName); }
        }

        [Option]
        [ConfigurationProperty(ApplicationSettingsPropertyName, IsRequired = false)]
        public virtual ApplicationTeamProjectSettings ApplicationSettings
        {
            get { return (ApplicationTeamProjectSettings)this[ApplicationSettingsPropertyName]; }
            set { this[ApplicationSettingsPropertyName] = value; }
        }

        [Option]
        [ConfigurationProperty(InfrastructureSettingsPropertyName, IsRequired = false)]
        public virtual InfrastructureTeamProject InfrastructureSettings
        {
            get { return (InfrastructureTeamProject)this[InfrastructureSettingsPropertyName]; }
            set { this[InfrastructureSettingsPropertyName] = value; }
        }
    }

    /// <summary>
    /// How the generator logs on to the source control server.
    /// </summary>
    public class TfsLogin : ConfigurationElement
    {
        internal const string LoginTypePropertyName = "loginType";
        internal const string CustomLoginPropertyName = "customLogin";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [DisplayName("Login Type")]
        [ConfigurationProperty(LoginTypePropertyName, IsRequired = false, DefaultValue = TfsConnectionMode.WindowsLogin)]
        public virtual TfsConnectionMode LoginType
        {
            get { return (TfsConnectionMode)this[LoginTypePropertyName]; }
            set { this[LoginTypePropertyName] = value; }
        }

        [Option]
        [DisplayName("Custom Login")]
        [ConfigurationProperty(CustomLoginPropertyName, IsRequired = false)]
        public virtual TfsCustomLogin CustomLogin
        {
            get { return (TfsCustomLogin)this[CustomLoginPropertyName]; }
            set { this[CustomLoginPropertyName] = value; }
        }
    }

    /// <summary>
    /// User, password and domain of a custom login.
    /// </summary>
    public class TfsCustomLogin : ConfigurationElement
    {
        internal const string UserNamePropertyName = "userName";
        internal const string PasswordPropertyName = "password";
        internal const string DomainPropertyName = "domain";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [ConfigurationProperty(UserNamePropertyName, IsRequired = false)]
        public virtual string UserName
        {
            get { return (string)this[UserNamePropertyName]; }
            set { this[UserNamePropertyName] = value; }
        }

        [Option]
        [PasswordPropertyText(true)]
        [ConfigurationProperty(PasswordPropertyName, IsRequired = false)]
        public virtual string Password
        {
            get { return (string)this[PasswordPropertyName]; }
            set { this[PasswordPropertyName] = value; }
        }

        [Option]
        [ConfigurationProperty(DomainPropertyName, IsRequired = false)]
        public virtual string Domain
        {
            get { return (string)this[DomainPropertyName]; }
            set { this[DomainPropertyName] = value; }
        }
    }

    /// <summary>
    /// Server, collection, team project and branch of a team project.
    /// </summary>
    public class TfsProjectSetting : ConfigurationElement
    {
        internal const string ServerAddressPropertyName = "serverAddress";
        internal const string ProjectCollectionNamePropertyName = "projectCollectionName";
        internal const string ProjectNamePropertyName = "projectName";
        internal const string BranchNamePropertyName = "branchName";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [DisplayName("Server Address")]
        [ConfigurationProperty(ServerAddressPropertyName, IsRequired = false)]
        public virtual string ServerAddress
        {
            get { return (string)this[ServerAddressPropertyName]; }
            set { this[ServerAddressPropertyName] = value; }
        }

        [Option]
        [DisplayName("Project Collection")]
        [ConfigurationProperty(ProjectCollectionNamePropertyName, IsRequired = false)]
        public virtual string ProjectCollectionName
        {
            get { return (string)this[ProjectCollectionNamePropertyName]; }
            set { this[ProjectCollectionNamePropertyName] = value; }
        }

        [Option]
        [DisplayName("Project Name")]
        [ConfigurationProperty(ProjectNamePropertyName, IsRequired = false)]
        public virtual string ProjectName
        {
            get { return (string)this[ProjectNamePropertyName]; }
            set { this[ProjectNamePropertyName] = value; }
        }

        [Option]
        [DisplayName("Branch Name")]
        [ConfigurationProperty(BranchNamePropertyName, IsRequired = false, DefaultValue = "")]
        public virtual string BranchName
        {
            get { return (string)this[BranchNamePropertyName]; }
            set { this[BranchNamePropertyName] = value; }
        }
    }
}
