using System.ComponentModel;
using System.Configuration;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    /// <summary>
    /// Global settings of the executable's config: working folders, the premake command line and
    /// the check-in policy.
    /// </summary>
    [DisplayName("Global Settings")]
    public class ApplicationSettingSection : ConfigurationSection
    {
        internal const string ApplicationSettingSectionName = "applicationSettingSection";
        internal const string WorkingDirPropertyName = "workingDir";
        internal const string InfrastructureDirPropertyName = "infrastructureDir";
        internal const string PremakeCommandPropertyName = "premakeCommand";
        internal const string CheckInConditionPropertyName = "checkInCondition";
        internal const string UseTrayIconPropertyName = "useTrayIcon";

        public override bool IsReadOnly()
        {
            return false;
        }

        public static ApplicationSettingSection Instance
        {
            get { return ConfigHelper.GetConfigSection<ApplicationSettingSection>(ApplicationSettingSectionName); }
        }

        [Option]
        [DisplayName("Working Dir")]
        [ConfigurationProperty(WorkingDirPropertyName, IsRequired = false, DefaultValue = ".")]
        public virtual string WorkingDir
        {
            get { return (string)this[WorkingDirPropertyName]; }
            set { this[WorkingDirPropertyName] = value; }
        }

        [Option]
        [DisplayName("Infrastructure Dir")]
        [ConfigurationProperty(InfrastructureDirPropertyName, IsRequired = false)]
        public virtual string InfrastructureDir
        {
            get { return (string)this[InfrastructureDirPropertyName]; }
            set { this[InfrastructureDirPropertyName] = value; }
        }

        /// <summary>
        /// Format of the premake command line: {0} is the script, {1} the action.
        /// </summary>
        [Option]
        [DisplayName("Premake Command")]
        [ConfigurationProperty(PremakeCommandPropertyName, IsRequired = false, DefaultValue = "--file=\"{0}\" {1}")]
        public virtual string PremakeCommand
        {
            get { return (string)this[PremakeCommandPropertyName]; }
            set { this[PremakeCommandPropertyName] = value; }
        }

        [Option]
        [DisplayName("Check-in Condition")]
        [ConfigurationProperty(CheckInConditionPropertyName, IsRequired = false)]
        public virtual CheckInPolicy CheckInCondition
        {
            get { return (CheckInPolicy)this[CheckInConditionPropertyName]; }
            set { this[CheckInConditionPropertyName] = value; }
        }

        /// <summary>
        /// Whether the tool's window parks in the notification area.
        /// </summary>
        [Option]
        [DisplayName("Use Tray Icon")]
        [ConfigurationProperty(UseTrayIconPropertyName, IsRequired = false, DefaultValue = true)]
        public virtual bool UseTrayIcon
        {
            get { return (bool)this[UseTrayIconPropertyName]; }
            set { this[UseTrayIconPropertyName] = value; }
        }
    }
}
