/*
 * Configuration section, named by Cst_NameSection, whose one required child element
 * FactoryManagerStream gives the type of stream-manager factory to create. StreamObjectHelpers
 * looks the section up under the same literal name and instantiates
 * FactoryManagerStreamInfo.TypeOf. As in FactoryManagerStreamElement, the property is defined once
 * in the static InitClass and the accessor indexes with that instance.
 */
using System.Configuration;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Config;
using Ox.Sys.JalsaLio.OxIO.Configuration;

namespace Ox.Sys.JalsaLio.OxIO.Configuration
{
    public sealed class FileObjectEnvironment : PRISATROConfigurationSection, Ox.Sys.JalsaLio.OxIO.Configuration.IFileObjectEnvironment
    {
        public const string Cst_NameSection = "FileObjectEnvironment";

        #region InitClass
        private static ConfigurationProperty p_FactoryManagerStreamElement;

        private static ConfigurationPropertyCollection properties = InitClass();

        private static ConfigurationPropertyCollection InitClass()
        {
            ConfigurationPropertyCollection properties = new ConfigurationPropertyCollection();

            p_FactoryManagerStreamElement = new ConfigurationProperty(FactoryManagerStreamElement.cst_NameElement, typeof(FactoryManagerStreamElement), null, ConfigurationPropertyOptions.IsRequired);

            properties.Add(p_FactoryManagerStreamElement);

            return properties;
        }

        #endregion

        public FileObjectEnvironment()
        {
        }

        protected override ConfigurationPropertyCollection Properties
        {
            [System.Diagnostics.DebuggerStepThrough]
            get { return properties; }
        }

        #region FactoryManagerStreamInfo

        [ConfigurationProperty(FactoryManagerStreamElement.cst_NameElement, Options = ConfigurationPropertyOptions.IsRequired)]
        public IFactoryManagerStreamElement FactoryManagerStreamInfo
        {
            // The stored element is a FactoryManagerStreamElement, which implements the interface
            // this getter casts to.
            get { return (IFactoryManagerStreamElement)this[p_FactoryManagerStreamElement]; }

            set { this[p_FactoryManagerStreamElement] = value; }
        }
        #endregion
 	}
}
