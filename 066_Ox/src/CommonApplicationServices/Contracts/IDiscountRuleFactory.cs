using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IDiscountRuleFactory.
    /// This contract defines IDiscountRuleFactory.
    /// </summary>
    public interface IDiscountRuleFactory : IOxEntityFactory
    {
        #region DiscountRuleIdEntity interface
        /// <summary>
        /// NewDiscountRuleIdEntity
        /// </summary>
        IDiscountRuleIdEntity NewDiscountRuleIdEntity();
        #endregion
        #region DiscountRuleEntity interface
        /// <summary>
        /// Get DiscountRuleEntity
        /// </summary>
        /// <returns>the DiscountRuleBO.</returns>
        IDiscountRuleEntity NewDiscountRuleEntity();
        #endregion

        #region DiscountRuleLinkToProductPriceEntity interface
        /// <summary>
        /// Get DiscountRuleLinkToProductPriceEntity
        /// </summary>
        /// <returns>the DiscountRuleLinkToProductPriceBO.</returns>
        IDiscountRuleLinkToProductPriceEntity NewDiscountRuleLinkToProductPriceEntity();
        #endregion
        #region DiscountRuleCustomPriceEntity interface
        /// <summary>
        /// Get DiscountRuleCustomPriceEntity
        /// </summary>
        /// <returns>the DiscountRuleCustomPriceBO.</returns>
        IDiscountRuleCustomPriceEntity NewDiscountRuleCustomPriceEntity();
        #endregion
        #region DiscountRuleProductFamilyCustomPriceEntity interface
        /// <summary>
        /// Get DiscountRuleProductFamilyCustomPriceEntity
        /// </summary>
        /// <returns>the DiscountRuleProductFamilyCustomPriceBO.</returns>
        IDiscountRuleProductFamilyCustomPriceEntity NewDiscountRuleProductFamilyCustomPriceEntity();
        #endregion
        #region DiscountRuleComputeModeEntity interface
        /// <summary>
        /// Get a new DiscountRuleComputeModeEntity.
        /// </summary>
        /// <returns>DiscountRuleComputeModeEntity</returns>
        IDiscountRuleComputeModeEntity NewDiscountRuleComputeModeEntity();
        #endregion
    }
}
