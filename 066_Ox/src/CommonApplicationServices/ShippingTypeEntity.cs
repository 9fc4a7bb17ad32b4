/*
 * A serializable shipping type entity that adds only a name to what ValnetiaEntity provides, with
 * an internal constructor.
 */
using System;
using System.ComponentModel;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Entity.Helpers;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Entity for the shipping type service. 
    /// </summary>
    [Serializable()]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("ShippingType")]
    [ServiceValidator(typeof(ShippingTypeValidator))]
	[ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class ShippingTypeEntity : ValnetiaEntity, IShippingTypeEntity
    {
        /// <summary>
        /// The name has no length check here. ShippingTypeValidator, named in the class's
        /// ServiceValidator attribute, reports names over 100 characters.
        /// </summary>
        string name;
        /// <summary>
        /// Name of shipping type.
        /// </summary>
        public string Name { get { return name; } set { name = value; } }

        internal ShippingTypeEntity()
        {
        }
    }
}
