/*
 * Describes a biz for serialization: its name and component name, its root entity, optional
 * type-info and data-access descriptors, a base class name and an embedded-biz kind. The explicit
 * interface members forward to the public properties, and MakeDefaultDescriptor fills in only the
 * two names and leaves every other property at its default.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// IsReference makes the data contract serializer write each instance once and refer back to
    /// it, so shared or cyclic descriptor graphs keep their object identity on a round trip.
    /// </summary>
    [DataContract(IsReference = true)]
    public class BizDescriptor : IBizDescriptor
    {
        [DataMember]
        [Mandatory]
        [ValidIdentifier]
        [MaxTextLength(50)]
        [Trim]
        public string BizName { get; set; }

        [DataMember]
        [Mandatory]
        public EntityDescriptor EntityRoot { get; set; }


        [DataMember]
        public TypeInfoDescriptor TypeInfoDescriptor { get; set; }

        [DataMember]
        [Mandatory]
        [MaxTextLength(50)]
        [Trim]
        public string ComponentName { get; set; }

        [DataMember]
        public IDalDescriptor DalDescriptor { get; set; }

        [DataMember]
        public string BaseClassName { get; set; }

        [DataMember]
        public EmbeddedBizTypeEnum EmbeddedBizType { get; set; }

        #region explicit interface services implementation

        string IBizDescriptor.BizName { get { return BizName; } set { BizName = value; } }

        /// <summary>
        /// These interface setters cast to the concrete classes, so assigning a value of another
        /// implementation throws InvalidCastException, while null passes through unchanged.
        /// </summary>
        IEntityDescriptor IBizDescriptor.EntityRoot { get { return EntityRoot; } set { EntityRoot = (EntityDescriptor)value; } }

        ITypeInfoDescriptor IBizDescriptor.TypeInfoDescriptor { get { return TypeInfoDescriptor; } set { TypeInfoDescriptor = (TypeInfoDescriptor)value; } }

        IDalDescriptor IBizDescriptor.DalDescriptor { get { return DalDescriptor; } set { DalDescriptor = (DalDescriptor)value; } }

        string IBizDescriptor.ComponentName { get { return ComponentName; } set { ComponentName = value; } }

        #endregion

        public static BizDescriptor MakeDefaultDescriptor(string bizName, string componentName)
        {
            return new BizDescriptor
            {
                BizName = bizName,
                ComponentName = componentName
            };
        }
    }
}
