using System;
using System.Xml.Serialization;

using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Exceptions;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Handle discount Rule ID Information
    /// </summary>
    [Serializable()]
    [XmlRoot("DiscountRuleID")]
    [System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [ServiceValidator(typeof(DiscountRuleIdValidator))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class DiscountRuleIdEntity : ValnetiaEntity, IDiscountRuleIdEntity
    {
        #region PRIVATE MEMBERS
        /// <summary>
        /// Name is the only member added on top of the ValnetiaEntity base.
        /// </summary>
        private string name;
        #endregion
        /// <summary>
        /// Name of the discount rule
        /// </summary>
        public string Name
        {
            get { return this.name; }
            set { this.name = value; }
        }

        /// <summary>
        /// Internal constructor; outside code receives instances from the service or the
        /// serializer.
        /// </summary>
        internal DiscountRuleIdEntity()
        {
        }
    }
}
