// Written from the callers in this part (the original file is missing): the plug-ins of the
// "modulesplugin" section, by name.
using System.Configuration;

namespace Ox.Framework.Sys.Module.Configuration
{
    [ConfigurationCollection(typeof(PRISATROInfosPlugIn), AddItemName = "plugin")]
    public sealed class PRISATROInfosPlugInCollection : ConfigurationElementCollection
    {
        public override ConfigurationElementCollectionType CollectionType
        {
            get { return ConfigurationElementCollectionType.BasicMap; }
        }

        protected override string ElementName
        {
            get { return "plugin"; }
        }

        protected override ConfigurationElement CreateNewElement()
        {
            return new PRISATROInfosPlugIn();
        }

        protected override object GetElementKey(ConfigurationElement element)
        {
            return ((PRISATROInfosPlugIn)element).NamePlugIn;
        }

        public PRISATROInfosPlugIn this[int index]
        {
            get { return (PRISATROInfosPlugIn)BaseGet(index); }
        }

        public void Add(PRISATROInfosPlugIn plugIn)
        {
            BaseAdd(plugIn);
        }
    }
}
