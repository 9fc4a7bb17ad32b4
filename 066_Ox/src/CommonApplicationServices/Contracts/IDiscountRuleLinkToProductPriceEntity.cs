using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IDiscountRuleLinkToProductPriceEntity.
    /// This contract defines IDiscountRuleLinkToProductPriceEntity.
    /// </summary>
    [XmlRootAttribute("DiscountRuleLinkToProductPrice")]
    public interface IDiscountRuleLinkToProductPriceEntity : IProductPriceIndexEntity
    {
        /// <summary>
        /// Gets or sets the DiscountRuleEntity.
        /// </summary>
        IDiscountRuleEntity DiscountRuleEntity { get; set; }
    }
}
