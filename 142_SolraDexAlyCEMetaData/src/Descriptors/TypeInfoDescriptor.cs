/*
 * Holds a base class name, activation info and a base entity descriptor as a data contract, and
 * exposes the same three values through ITypeInfoDescriptor.
 */
using SolraDex.AlyCE.Common;
using System.Runtime.Serialization;


namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// IsReference = true makes the data-contract serializer preserve object identity, so a
    /// descriptor referenced more than once stays one instance.
    /// </summary>
    [DataContract(IsReference = true)]
    public class TypeInfoDescriptor : ITypeInfoDescriptor
    {
        [DataMember]
        public string BaseClassName { get; set; }
        [DataMember]
        public IActivationInfo Activation { get; set; }
        [DataMember]
        public IEntityDescriptor BaseEntityDescriptor { get; set; }
        #region ITypeInfoDescriptor
        /// <summary>
        /// Each explicit member forwards to the public auto-property, so both views share one
        /// value.
        /// </summary>
        IActivationInfo ITypeInfoDescriptor.Activation { get { return this.Activation; } set { this.Activation = value; } }
        string ITypeInfoDescriptor.BaseClassName { get { return this.BaseClassName; } set { this.BaseClassName = value; } }
        IEntityDescriptor ITypeInfoDescriptor.BaseEntityDescriptor { get { return this.BaseEntityDescriptor; } set { this.BaseEntityDescriptor = value; } }
        #endregion ITypeInfoDescriptor

    }
}
