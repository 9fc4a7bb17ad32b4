using System;
using System.Xml.Serialization;

using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Discount Rule linked to customer or group
    /// </summary>
    [Serializable()]
    [XmlRoot("DiscountRuleCustomPrice")]
    [System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [ServiceValidator(typeof(DiscountRuleCustomPriceValidator))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class DiscountRuleCustomPriceEntity : ValnetiaEntity, IDiscountRuleCustomPriceEntity
    {
        #region PRIVATE MEMBERS

        /// <summary>
        /// Same shape as the product-family custom price, but without the family name and based on
        /// ValnetiaEntity.
        /// </summary>
        private DiscountRuleEntity discountRuleEntity;
        private UserIdEntity userIdEntity;
        #endregion
        #region PUBLIC MEMBERS
        /// <summary>
        /// Gets or sets the user id entity.
        /// </summary>
        /// <value>The user id entity.</value>
        public UserIdEntity UserIdEntity
        {
            get { return this.userIdEntity; }
            set { this.userIdEntity = value; }
        }
        /// <summary>
        /// Gets or sets the discount rule entity.
        /// </summary>
        /// <value>The discount rule entity.</value>
        public DiscountRuleEntity DiscountRuleEntity
        {
            get { return this.discountRuleEntity; }
            set { this.discountRuleEntity = value; }
        }
        #endregion
        #region CONSTRUCTOR
        /// <summary>
        /// Both nested entities are created here, so they start non-null.
        /// </summary>
        internal DiscountRuleCustomPriceEntity()
        {
            discountRuleEntity = new DiscountRuleEntity();
            userIdEntity = new UserIdEntity();
        }
        #endregion


        #region IDiscountRuleCustomPriceEntity Membres

        Contracts.IDiscountRuleEntity Contracts.IDiscountRuleCustomPriceEntity.DiscountRuleEntity
        {
            get
            {
                return this.discountRuleEntity;
            }
            set
            {
                // The cast throws if the value is not a DiscountRuleEntity; null is stored as is.
                this.discountRuleEntity = (DiscountRuleEntity)value;
            }
        }
        Contracts.IUserIdEntity Contracts.IDiscountRuleCustomPriceEntity.UserIdEntity
        {
            get
            {
                return this.userIdEntity;
            }
            set
            {
                // The cast throws if the value is not a UserIdEntity; null is stored as is.
                this.userIdEntity = (UserIdEntity)value;
            }
        }
        #endregion


    }
}
