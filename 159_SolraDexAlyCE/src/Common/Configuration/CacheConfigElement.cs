using System;
using System.Configuration;
using System.Linq;

namespace SolraDex.AlyCE.Common.Configuration
{
    /// <summary>
    /// The settings of one cache, keyed by its target (a CacheConfigurationTargets name or any
    /// other cache name). The values stay strings; the caches parse them.
    /// </summary>
    public sealed class CacheConfigElement : ConfigurationElement
    {
        [ConfigurationProperty("target", IsRequired = true, IsKey = true)]
        public string Target
        {
            get { return (string)base["target"]; }
            set { base["target"] = value; }
        }

        /// <summary>
        /// Seconds.
        /// </summary>
        [ConfigurationProperty("slidingExpiration", IsRequired = false)]
        public string SlidingExpiration
        {
            get { return (string)base["slidingExpiration"]; }
            set { base["slidingExpiration"] = value; }
        }

        [ConfigurationProperty("cacheMemoryLimitMegabytes", IsRequired = false)]
        public string CacheMemoryLimitMegabytes
        {
            get { return (string)base["cacheMemoryLimitMegabytes"]; }
            set { base["cacheMemoryLimitMegabytes"] = value; }
        }

        [ConfigurationProperty("physicalMemoryLimitPercentage", IsRequired = false)]
        public string PhysicalMemoryLimitPercentage
        {
            get { return (string)base["physicalMemoryLimitPercentage"]; }
            set { base["physicalMemoryLimitPercentage"] = value; }
        }

        /// <summary>
        /// hh:mm:ss.
        /// </summary>
        [ConfigurationProperty("pollingInterval", IsRequired = false)]
        public string PollingInterval
        {
            get { return (string)base["pollingInterval"]; }
            set { base["pollingInterval"] = value; }
        }
    }

    /// <summary>
    /// The CacheConfigCollection section: add elements inside Caches.
    /// </summary>
    public sealed class CacheConfigSection : ConfigurationSection
    {
        [ConfigurationProperty("Caches", IsDefaultCollection = false)]
        [ConfigurationCollection(typeof(CacheConfigCollection), AddItemName = "add", ClearItemsName = "clear", RemoveItemName = "remove")]
        public CacheConfigCollection Caches
        {
            get { return (CacheConfigCollection)base["Caches"]; }
        }
    }

    public sealed class CacheConfigCollection : ConfigurationElementCollection
    {
        protected override ConfigurationElement CreateNewElement()
        {
            return new CacheConfigElement();
        }

        protected override object GetElementKey(ConfigurationElement element)
        {
            return ((CacheConfigElement)element).Target;
        }

        public new CacheConfigElement this[string target]
        {
            get { return (CacheConfigElement)BaseGet(target); }
        }
    }

    /// <summary>
    /// Reads the cache settings from the CacheConfigCollection section of the .config file. A
    /// target that is not configured gets an empty element, so every value falls back to the
    /// caller's default.
    /// </summary>
    public static class CacheManager
    {
        public const string SectionName = "CacheConfigCollection";

        /// <summary>
        /// A target that has several names (e.g. Descriptor and Descriptors) is found under any of them.
        /// </summary>
        public static CacheConfigElement GetCacheConfigurationByTarget(CacheConfigurationTargets target)
        {
            var names = Enum.GetNames(typeof(CacheConfigurationTargets))
                .Where(n => (CacheConfigurationTargets)Enum.Parse(typeof(CacheConfigurationTargets), n) == target);
            return names.Select(FindConfigured).FirstOrDefault(e => e != null)
                ?? new CacheConfigElement { Target = target.ToString() };
        }

        public static CacheConfigElement GetCacheConfigurationByTarget(string target)
        {
            return FindConfigured(target) ?? new CacheConfigElement { Target = target };
        }

        private static CacheConfigElement FindConfigured(string target)
        {
            var section = ConfigurationManager.GetSection(SectionName) as CacheConfigSection;
            return section == null ? null : section.Caches[target];
        }
    }
}
