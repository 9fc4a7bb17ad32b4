using System;
using System.ComponentModel;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices
{
    #region  Entities

    /// <summary>
    /// User objects shipping id informations objects
    /// </summary>
    [Serializable]
    [XmlRoot("UserShippingAddressId")]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    [ServiceValidator(typeof(UserShippingAddressIdValidator))]
    public class UserAddressIdEntity : ValnetiaEntity, IUserShippingAddressIdEntity
    {
        /// <summary>
        /// Holds no members of its own beyond its base entity.
        /// </summary>
        internal UserAddressIdEntity()
        {
        }

        /// <summary>
        /// Create a new object that is a copy of the current instance.
        /// </summary>
        /// <returns>
        /// A new object that is a copy of this instance.
        /// </returns>
        public object Clone()
        {
            // MemberwiseClone copies field values, so any reference-type field stays shared
            // between the copy and the original.
            return MemberwiseClone();
        }
    }
    #endregion  Entities
    #region  Entities

    /// <summary>
    /// User objects shipping address informations objects
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("UserShippingAddressLabels")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    [ServiceValidator(typeof(UserShippingAddressLabelsValidator))]
    public class UserShippingAddressLabelsEntity : UserIdEntity, IUserShippingAddressLabelsEntity
    {
        internal UserShippingAddressLabelsEntity()
        {
            // Email is a single space, not null or empty, so a fresh instance already has a
            // non-empty value there.
            this.Email = " ";

        }
        #region  Property

        /// <summary>
        /// The labels are held as one string split by ";", for example "Home;Office" for two
        /// labels.
        /// </summary>
        private string labels;

        /// <summary>
        /// Gets or sets the labels. We agreed to use [;] to split the lables. 
        /// </summary>
        /// <value>The labels.</value>
        public string Labels
        {
            get { return labels; }
            set { labels = value; }
        }
        #endregion

        /// <summary>
        /// Create a new object that is a copy of the current instance.
        /// </summary>
        /// <returns>
        /// A new object that is a copy of this instance.
        /// </returns>
        public object Clone()
        {
            // A memberwise copy; the Labels string and Email are shared, which is harmless because
            // strings are immutable.
            return this.MemberwiseClone();
        }
    }
    #endregion  Entities
}
