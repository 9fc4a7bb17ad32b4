using System;
using System.Configuration;
using System.IO;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    /// <summary>
    /// Holds the two configurations: the executable's own config, and the generator config file
    /// named by the current application team project.
    /// </summary>
    internal static class ConfigHelper
    {
        /// <summary>
        /// Lazy because the generator config path depends on the current team project, which is
        /// only known once the executable config has been read.
        /// </summary>
        private static Lazy<Configuration> _applicationConfigLazy = new Lazy<Configuration>(OpenApplicationConfig);
        private static Configuration _config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);
        public static Configuration Config { get { return _config; } }
        public static Configuration ApplicationConfig { get { return _applicationConfigLazy.Value; } }

        /// <summary>
        /// Throws InvalidConfigurationException when the configured file is missing. The path is
        /// resolved against the current directory, which the message reports.
        /// </summary>
        private static Configuration OpenApplicationConfig()
        {
            var applicationConfig = ApplicationOptions.CurrentApplicationTeamProject.GeneratorConfigName;
            if (!FileUtils.FileExists(applicationConfig))
            {
                var message =
                    string.Format("Could not find applicationConfig '{0}' in '{1}', verify your configuration",
                                  applicationConfig, Environment.CurrentDirectory);
                throw new InvalidConfigurationException(message);
            }

            var maping = new ExeConfigurationFileMap { ExeConfigFilename = applicationConfig };
            // Sections are read on first use (Mono has no overload that preloads them).
            return ConfigurationManager.OpenMappedExeConfiguration(maping, ConfigurationUserLevel.None);
        }

        /// <summary>
        /// Reopens the executable config and resets the lazy generator config, so a switched
        /// current team project takes effect on next access.
        /// </summary>
        internal static void Refresh()
        {
            _config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);
            _applicationConfigLazy = new Lazy<Configuration>(OpenApplicationConfig);
        }

        #region GetConfigSection

        internal static TSection GetConfigSection<TSection>(string sectionName) where TSection : ConfigurationSection
        {
            return GetConfigSection<TSection>(sectionName, Config);
        }

        internal static TSection GetApplicationConfigSection<TSection>(string sectionName) where TSection : ConfigurationSection
        {
            return GetConfigSection<TSection>(sectionName, ApplicationConfig);
        }

        private static TSection GetConfigSection<TSection>(string sectionName, Configuration config) where TSection : ConfigurationSection
        {
            // Returns null when the section is absent, and throws InvalidCastException when the
            // section has another type.
            return (TSection)config.GetSection(sectionName);
        }

        #endregion

        #region [Save]

        /// <summary>
        /// Save all the Configurations.
        /// </summary>
        internal static void Save(ConfigurationSaveMode saveMode, bool forceSaveAll = false)
        {
            // The executable config is saved first. If it throws, the generator config is not
            // saved.
            Config.Save(saveMode, forceSaveAll);
            // Reading ApplicationConfig here opens the generator config if it was not opened yet,
            // which can throw when the file is missing.
            ApplicationConfig.Save(saveMode, forceSaveAll);
        }

        #endregion
    }

    public static class ApplicationOptions
    {

        #region [Properties]

        #region [SolraDex.AlyCE.ProjectGenerator]

        [Option]
        [Order(1)]
        public static ApplicationSettingSection GlobalSettings
        {
            get
            {
                return ApplicationSettingSection.Instance;
            }
        }

        [Option]
        [Order(2)]
        public static TeamFoundationSection Tfs
        {
            get
            {
                return TeamFoundationSection.Instance;
            }
        }

        [Option]
        [Order(3)]
        public static ComponentSection Component
        {
            get
            {
                return ComponentSection.Instance;
            }
        }

        [Option]
        [Order(4)]
        public static EdmxSection Edmx
        {
            get
            {
                return EdmxSection.Instance;
            }
        }

        [Option]
        [Order(6)]
        public static ShellCommandSection CommandsSection
        {
            get
            {
                return ShellCommandSection.Instance;
            }
        }

        [Option]
        [Order(7)]
        public static MailSection Messaging
        {
            get
            {
                return MailSection.Instance;
            }
        }

        [Option]
        [Order(8)]
        public static BuildSection Build
        {
            get
            {
                return BuildSection.Instance;
            }
        }
        #endregion

        #endregion

        #region [GetPath]

        /// <summary>
        /// Relative paths are taken from GlobalSettings.WorkingDir and normalized to a full path.
        /// </summary>
        public static string GetPath(string relativePath)
        {
            return FileUtils.GetFullPath(FileUtils.Combine(GlobalSettings.WorkingDir, relativePath));
        }

        #endregion

        #region [CurrentApplicationTeamProject]

        public static ApplicationTeamProject CurrentApplicationTeamProject
        {
            get
            {
                // Looks up the application whose alias matches CurrentTeamProject. The result
                // depends on GetByAlias when no application matches.
                return Tfs.ApplicationSettings.Applications.GetByAlias(Tfs.ApplicationSettings.CurrentTeamProject);
            }
        }

        #endregion

        #region [IsApplicationTeamProjectPresent]

        public static bool IsApplicationTeamProjectPresent(string teamProjectAlias)
        {
            // Compares names with ordinal, case-sensitive equality.
            return Tfs.ApplicationSettings.Applications.Any(a => a.ApplicationName == teamProjectAlias);
        }

        #endregion

        #region [Save]

        /// <summary>
        /// Save all the Configurations.
        /// </summary>
        public static void Save()
        {
            try
            {
                ConfigHelper.Save(ConfigurationSaveMode.Modified);
            }
            catch (ConfigurationException ex)
            {
                // Rethrows the inner IOException so callers can handle file access errors
                // directly. Its original stack trace is lost.
                if (ex.InnerException is IOException) throw ex.InnerException;
                throw;
            }
        }
        #endregion

        public static void Refresh()
        {
            ConfigHelper.Refresh();
        }
    }
}
