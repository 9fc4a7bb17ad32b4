/*
 * Links a discount rule to a user id and a product family name. The constructor creates empty rule
 * and user id objects, so both stay non-null until a caller assigns null. The explicit contract
 * properties expose the same two fields as the public ones, typed as interfaces, and cast back to
 * the concrete classes on set.
 */
using System;
using System.Xml.Serialization;

using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Discount Rule linked to customer or group
    /// </summary>
    [Serializable()]
    [XmlRoot("DiscountRuleProductFamilyCustomPriceValidator")]
    [System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [ServiceValidator(typeof(DiscountRuleProductFamilyCustomPriceValidator))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class DiscountRuleProductFamilyCustomPriceEntity : BaseEntity, IDiscountRuleProductFamilyCustomPriceEntity
    {
        #region PRIVATE MEMBERS

        private DiscountRuleEntity discountRuleEntity;
        private UserIdEntity userIdEntity;
        /// <summary>
        /// The constructor leaves this null, unlike the two entity fields.
        /// </summary>
        private string familyName;
        #endregion
        #region PUBLIC MEMBERS
        /// <summary>
        /// Gets or sets the name of the family.
        /// </summary>
        /// <value>The name of the family.</value>
        public string FamilyName
        {
            get { return this.familyName; }
            set { this.familyName = value; }
        }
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
        internal DiscountRuleProductFamilyCustomPriceEntity()
        {
            // Because these objects already exist, a caller can fill in fields of the rule or user
            // id without first assigning new instances.
            discountRuleEntity = new DiscountRuleEntity();
            userIdEntity = new UserIdEntity();
        }
        #endregion


        #region IDiscountRuleProductFamilyCustomPriceEntity Membres

        Contracts.IDiscountRuleEntity Contracts.IDiscountRuleProductFamilyCustomPriceEntity.DiscountRuleEntity
        {
            get
            {
                return this.discountRuleEntity;
            }
            set
            {
                // Throws InvalidCastException unless the value is a DiscountRuleEntity or null;
                // null clears the field.
                this.discountRuleEntity = (DiscountRuleEntity)value;
            }
        }
        Contracts.IUserIdEntity Contracts.IDiscountRuleProductFamilyCustomPriceEntity.UserIdEntity
        {
            get
            {
                return this.userIdEntity;
            }
            set
            {
                // The same cast rule applies here: only a UserIdEntity or null is accepted.
                this.userIdEntity = (UserIdEntity)value;
            }
        }
        #endregion


    }
}
