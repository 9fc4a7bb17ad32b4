using System.ComponentModel;
using System.Configuration;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    /// <summary>
    /// Settings of the EDMX and object context generation.
    /// </summary>
    [DisplayName("Edmx")]
    public class EdmxSection : ConfigurationSection
    {
        internal const string EdmxSectionName = "edmxSection";
        internal const string EdmxSettingsPropertyName = "edmxSettings";
        internal const string ObjectContextSettingsPropertyName = "objectContextSettings";
        internal const string ProjectSettingPropertyName = "projectSetting";

        public override bool IsReadOnly()
        {
            return false;
        }

        public static EdmxSection Instance
        {
            get { return ConfigHelper.GetApplicationConfigSection<EdmxSection>(EdmxSectionName); }
        }

        [Option]
        [ConfigurationProperty(EdmxSettingsPropertyName, IsRequired = false)]
        public virtual EdmxSettings EdmxSettings
        {
            get { return (EdmxSettings)this[EdmxSettingsPropertyName]; }
            set { this[EdmxSettingsPropertyName] = value; }
        }

        [Option]
        [ConfigurationProperty(ObjectContextSettingsPropertyName, IsRequired = false)]
        public virtual ObjectContextSettings ObjectContextSettings
        {
            get { return (ObjectContextSettings)this[ObjectContextSettingsPropertyName]; }
            set { this[ObjectContextSettingsPropertyName] = value; }
        }

        [Option]
        [ConfigurationProperty(ProjectSettingPropertyName, IsRequired = false)]
        public virtual ProjectSetting ProjectSetting
        {
            get { return (ProjectSetting)this[ProjectSettingPropertyName]; }
            set { this[ProjectSettingPropertyName] = value; }
        }
    }
}
