/*
 * Groups a named model's elements into three ModelType buckets, for classes, enums and structs.
 * Each bucket starts with its kind and an empty observable collection, so all three lists exist
 * from construction, and only code in the same assembly can replace them.
 */
using System;
using System.Collections.ObjectModel;

namespace SolraDex.AlyCE.COMWrapperGenerator
{
    public class ModelRoot
    {
        public ModelRoot(string name)
        {
            this.Name = name;
            this.ClassType = new ModelType(EnumModelType.ModelTypeClass);
            this.EnumType = new ModelType(EnumModelType.ModelTypeEnum);
            this.StructType = new ModelType(EnumModelType.ModelTypeStruct);
        }
        public string Name { get; internal set; }

        public ModelType ClassType { get; internal set; }

        public ModelType EnumType { get; internal set; }

        public ModelType StructType { get; internal set; }
    }
    public class ModelType
    {
        public ModelType(EnumModelType type)
        {
            this.Type = type;
            this.Elements = new ObservableCollection<ModelElement>();
        }
        public EnumModelType Type { get; internal set; }

        /// <summary>
        /// Observers are notified when elements are added or removed.
        /// </summary>
        public ObservableCollection<ModelElement> Elements { get; internal set; }

    }
}
