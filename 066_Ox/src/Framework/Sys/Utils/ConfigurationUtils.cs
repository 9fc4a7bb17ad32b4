// Written from the callers in this part (the original file is missing): the configuration
// manager that the framework reads its sections from (the application's .config file unless
// another one is given).
using System.Configuration;
using Ox.Framework.Sys.Config;

namespace Ox.Framework.Sys.Utils
{
    public static class ConfigurationUtils
    {
        private sealed class DefaultConfigManager : IWrapperConfigManager
        {
            public object GetApplicationSection(string sectionName)
            {
                return ConfigurationManager.GetSection(sectionName);
            }

            public string GetAppSetting(string key)
            {
                return ConfigurationManager.AppSettings[key];
            }
        }

        private static readonly IWrapperConfigManager defautConfigManager = new DefaultConfigManager();
        private static IWrapperConfigManager actifConfigManager = defautConfigManager;

        /// <summary>The manager that reads the application's own configuration.</summary>
        public static IWrapperConfigManager DefautConfigManager
        {
            get { return defautConfigManager; }
        }

        /// <summary>The manager in use.</summary>
        public static IWrapperConfigManager ActifConfigManager
        {
            get { return actifConfigManager; }
        }

        public static void InitConfigManager(IWrapperConfigManager wrapperConfigManager)
        {
            if (wrapperConfigManager == null)
                throw new PRISATROArgNullException("wrapperConfigManager");
            actifConfigManager = wrapperConfigManager;
        }
    }
}
