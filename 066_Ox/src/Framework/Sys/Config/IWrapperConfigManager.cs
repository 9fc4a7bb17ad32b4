// Written from the callers in this part (the original file is missing): access to the
// configuration of the application.
namespace Ox.Framework.Sys.Config
{
    /// <summary>A configuration section of the framework.</summary>
    public interface IITCConfigurationSection
    {
        string SectionName { get; }
    }

    /// <summary>The configuration that the framework reads its sections from.</summary>
    public interface IWrapperConfigManager
    {
        /// <summary>The section of this name, or null when the configuration has none.</summary>
        object GetApplicationSection(string sectionName);

        string GetAppSetting(string key);
    }
}
