/*
 * Describes an object parameter by its business name, property descriptors and runtime type info,
 * serialized as a data contract that keeps shared object references. The interface members forward
 * to the public properties. Their setters cast to the concrete types, so assigning any other
 * implementation of the interface throws InvalidCastException.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    [DataContract(IsReference=true)]
    public class ObjectParamDescriptor : IObjectParamDescriptor
    {
        #region IObjectParamDescriptor Members

        string IObjectParamDescriptor.BizName
        {
            get { return BizName; }
            set { BizName = value; }
        }

        IPropertyDescriptorCollection IObjectParamDescriptor.Properties
        {
            get { return Properties; }
            // A null value passes the cast and clears Properties.
            set { Properties = (PropertyDescriptorCollection) value; }
        }

        ITypeInfoDescriptor IObjectParamDescriptor.TypeInfoDescriptor
        {
            get { return TypeInfoDescriptor; }
            // As with Properties, null is accepted here and clears the type info.
            set { TypeInfoDescriptor = (TypeInfoDescriptor)value; }
        }

        #endregion

        #region Serializable Fields

        /// <summary>
        /// Il nome della classe nel dominio MetaData
        /// </summary>
        [DataMember]
        public string BizName { get; set; }

        /// <summary>
        /// L'elenco delle proprieta' del tipo.
        /// </summary>
        [DataMember]
        public PropertyDescriptorCollection Properties { get; set; }

        /// <summary>
        /// TypeInfo a runtime da passare all'entity
        /// </summary>
        [DataMember]
        public TypeInfoDescriptor TypeInfoDescriptor { get; set; }
        #endregion
    }
}
