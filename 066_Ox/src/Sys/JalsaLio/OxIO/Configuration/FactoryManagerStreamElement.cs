/*
 * Configuration element that names a type through its required key attribute TypeOf; the converter
 * from StdValidatorsAndConvertersUtils turns the attribute text into a System.Type. Its single
 * property is built once in the static InitClass and returned from Properties, and the TypeOf
 * accessors read and write through that same ConfigurationProperty instance.
 */
using System;
using System.Configuration;
using System.ComponentModel;
using Ox.Framework.Sys.Config;
using Ox.Framework.Sys.Config.Helper;

namespace Ox.Sys.JalsaLio.OxIO.Configuration
{
    public sealed class FactoryManagerStreamElement : PRISATROConfigurationElement, IFactoryManagerStreamElement
    {
        internal const string cst_NameElement = "FactoryManagerStream";

        const string cst_P_TypeOf = "TypeOf";

        #region InitClass
        /// <summary>
        /// Assigned inside InitClass, which runs from the initializer of properties, so it is set
        /// before any instance exists.
        /// </summary>
        private static ConfigurationProperty p_TypeOf;

        private static ConfigurationPropertyCollection properties = InitClass();

        private static ConfigurationPropertyCollection InitClass()
        {
            ConfigurationPropertyCollection properties = new ConfigurationPropertyCollection();

            p_TypeOf = new ConfigurationProperty(cst_P_TypeOf, typeof(Type), null, StdValidatorsAndConvertersUtils.TypeOfConverter, null, ConfigurationPropertyOptions.IsRequired | ConfigurationPropertyOptions.IsKey);

            properties.Add(p_TypeOf);

            return properties;
        }

        #endregion

        public FactoryManagerStreamElement()
        {
        }

        /// <summary>
        /// Every instance shares the single property definition built in InitClass; the indexer
        /// calls below must use p_TypeOf, the instance held in that collection.
        /// </summary>
        protected override ConfigurationPropertyCollection Properties
        {
            [System.Diagnostics.DebuggerStepThrough]
            get { return properties; }
        }

        #region TypeOf

        [TypeConverter(typeof(PRISATROTypeNameConverter))]        
        [ConfigurationProperty(cst_P_TypeOf, DefaultValue = null, Options = ConfigurationPropertyOptions.IsRequired | ConfigurationPropertyOptions.IsKey)]
        public Type TypeOf
        {
            [System.Diagnostics.DebuggerStepThrough]
            get { return (System.Type)this[p_TypeOf]; }

            [System.Diagnostics.DebuggerStepThrough]
            set { this[p_TypeOf] = value; }
        }
        #endregion
    }
}
