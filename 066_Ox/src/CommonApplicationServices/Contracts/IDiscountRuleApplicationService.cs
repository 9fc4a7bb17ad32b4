using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IDiscountRuleApplicationService
    /// This contract defines IDiscountRuleApplicationService.
    /// </summary>
    [MelneLinInfos(localId: 15, Name = "DiscountRuleServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "DiscountRuleServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "DiscountRuleServices")]
    public interface IDiscountRuleApplicationService : IApplicationService
    {
        /// <summary>
        /// DiscountRuleLinkToProductPriceUpdate
        /// Add or update a DiscountRule entity.
        /// </summary>
        /// <param name="discountRuleLinkToProductPriceEntity">The DiscountRuleServices entity to update.</param>
        /// <returns>Returns a result.</returns>
        [MelneLinMethodInfos(orderId: 1, localId: 35211, Name = "DiscountRuleLinkToProductPriceUpdate")]
        IDataResult<int> DiscountRuleLinkToProductPriceUpdate(IWSIdentity identity,
                                                        IDiscountRuleLinkToProductPriceEntity discountRuleLinkToProductPriceEntity);

        /// <summary>
        /// DiscountRuleCustomPriceUpdate
        /// Add or update a DiscountRuleCustomPrice entity.
        /// </summary>
        /// <param name="discountRuleCustomPriceEntity">The DiscountRuleServices entity to update.</param>
        /// <returns>Returns a result.</returns>
        [MelneLinMethodInfos(orderId: 1, localId: 35221, Name = "DiscountRuleCustomPriceUpdate")]
        IDataResult<int> DiscountRuleCustomPriceUpdate(IWSIdentity identity,
                                                       IDiscountRuleCustomPriceEntity discountRuleCustomPriceEntity);

        /// <summary>
        /// DiscountRuleProductFamilyCustomPriceUpdate
        /// Add or update a DiscountRuleDiscountRuleProductFamilyCustomPrice entity.
        /// </summary>
        /// <param name="discountRuleProductFamilyCustomPriceEntity">The DiscountRuleServices entity to update.</param>
        /// <returns>Returns a result.</returns>
        [MelneLinMethodInfos(orderId: 1, localId: 35231, Name = "DiscountRuleProductFamilyCustomPriceUpdate")]
        IDataResult<int> DiscountRuleProductFamilyCustomPriceUpdate(IWSIdentity identity,
                                                                    IDiscountRuleProductFamilyCustomPriceEntity discountRuleProductFamilyCustomPriceEntity);

        /// <summary>
        /// DiscountRuleDelete
        /// Delete DiscountRule entity.
        /// </summary>
        /// <param name="discountRuleIdEntity">The DiscountRuleServices identifier entity to delete.</param>
        /// <returns>Returns a IDataResult.</returns>
        [MelneLinMethodInfos(orderId: 3, localId: 35212, Name = "DiscountRuleDelete")]
        IDataResult<int> DiscountRuleDelete(IWSIdentity identity,
                                                 IDiscountRuleIdEntity discountRuleIdEntity);

        /// <summary>
        /// DiscountRuleUpdateComputeMode
        /// Update only ComputeMode of DiscountRule
        /// </summary>
        /// <param name="discountRuleComputeModeEntity">DiscountRuleComputeModeEntity to update.</param>
        /// <returns>IDataResult</returns>
        [MelneLinMethodInfos(orderId: 3, localId: 35241, Name = "DiscountRuleUpdateComputeMode")]
        IDataResult<int> DiscountRuleUpdateComputeMode(IWSIdentity identity,
                                                        IDiscountRuleComputeModeEntity discountRuleComputeModeEntity);
    }
}
