/*
 * Ties a discount rule to a product price index by adding one DiscountRuleEntity to
 * ProductPriceIndexEntity. The public property and the explicit contract property read and write
 * the same field, so a rule set through either one is seen through both.
 */
using System;
using System.Xml.Serialization;

using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Discount Rule linked to a product
    /// </summary>
    [Serializable()]
    [XmlRoot("DiscountRuleLinkToProductPrice")]
    [System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [ServiceValidator(typeof(DiscountRuleLinkToProductPriceValidator))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class DiscountRuleLinkToProductPriceEntity : ProductPriceIndexEntity, IDiscountRuleLinkToProductPriceEntity
    {
        #region PRIVATE MEMBERS
        private  DiscountRuleEntity discountRuleEntity;
        #endregion
        #region PUBLIC MEMBERS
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
        internal DiscountRuleLinkToProductPriceEntity()
        {
            // Starts with an empty rule, so the getter returns a non-null object until null is
            // assigned.
            discountRuleEntity = new DiscountRuleEntity();
        }
        #endregion


        #region IDiscountRuleLinkToProductPriceEntity Membres

        Contracts.IDiscountRuleEntity Contracts.IDiscountRuleLinkToProductPriceEntity.DiscountRuleEntity
        {
            get
            {
                return this.discountRuleEntity;
            }
            set
            {
                // Casting to the concrete class throws InvalidCastException for any other
                // IDiscountRuleEntity implementation; null passes the cast and clears the field.
                this.discountRuleEntity = (DiscountRuleEntity)value;
            }
        }

        #endregion

    }
}
