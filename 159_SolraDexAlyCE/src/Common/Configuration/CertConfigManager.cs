using System.Configuration;

namespace SolraDex.AlyCE.Common.Configuration
{
    /// <summary>
    /// Where the certificate of one target (a CertConfigTargets name) is kept in the system store.
    /// </summary>
    public sealed class CertConfigElement : ConfigurationElement
    {
        [ConfigurationProperty("target", IsRequired = true, IsKey = true)]
        public string Target
        {
            get { return (string)base["target"]; }
            set { base["target"] = value; }
        }

        /// <summary>
        /// A System.Security.Cryptography.X509Certificates.StoreName name, e.g. My.
        /// </summary>
        [ConfigurationProperty("storeName", IsRequired = true)]
        public string StoreName
        {
            get { return (string)base["storeName"]; }
            set { base["storeName"] = value; }
        }

        /// <summary>
        /// A StoreLocation name, e.g. LocalMachine.
        /// </summary>
        [ConfigurationProperty("storeLocation", IsRequired = true)]
        public string StoreLocation
        {
            get { return (string)base["storeLocation"]; }
            set { base["storeLocation"] = value; }
        }

        [ConfigurationProperty("subjectName", IsRequired = true)]
        public string SubjectName
        {
            get { return (string)base["subjectName"]; }
            set { base["subjectName"] = value; }
        }
    }

    public sealed class CertConfigCollection : ConfigurationElementCollection
    {
        protected override ConfigurationElement CreateNewElement()
        {
            return new CertConfigElement();
        }

        protected override object GetElementKey(ConfigurationElement element)
        {
            return ((CertConfigElement)element).Target;
        }

        public new CertConfigElement this[string target]
        {
            get { return (CertConfigElement)BaseGet(target); }
        }
    }

    /// <summary>
    /// The CertificateCollection section: add elements inside Certificates.
    /// </summary>
    public sealed class CertConfigSection : ConfigurationSection
    {
        [ConfigurationProperty("Certificates", IsDefaultCollection = false)]
        [ConfigurationCollection(typeof(CertConfigCollection), AddItemName = "add", ClearItemsName = "clear", RemoveItemName = "remove")]
        public CertConfigCollection Certificates
        {
            get { return (CertConfigCollection)base["Certificates"]; }
        }
    }

    /// <summary>
    /// Reads the certificate settings from the CertificateCollection section of the .config file.
    /// </summary>
    public static class CertConfigManager
    {
        public const string SectionName = "CertificateCollection";

        /// <summary>
        /// Null when the section is missing.
        /// </summary>
        public static CertConfigCollection CertificateConfigurations
        {
            get
            {
                var section = ConfigurationManager.GetSection(SectionName) as CertConfigSection;
                return section == null ? null : section.Certificates;
            }
        }

        /// <summary>
        /// Null when the target is not configured.
        /// </summary>
        public static CertConfigElement GetCertificateConfigurationByTarget(string target)
        {
            var certificates = CertificateConfigurations;
            return certificates == null ? null : certificates[target];
        }
    }
}
