/*
//
//  Description of the Ox.ProxyApplicationServices.Services.ProxyDiscountRuleService class
//
// Project: 		DALRAREL
//
*/
using Ox.CommonApplicationServices.Contracts;
using Ox.ProxyApplicationServices.Configuration;
using Ox.Sys.OxDomain;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Configuration;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Data;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.OxSecurity;
using Ox.Sys.OxModel;

namespace Ox.ProxyApplicationServices.Services {
    ///<Summary>
    /// ProxyDiscountRuleService is internal class
    ///</Summary>
    /// <see cref="IDiscountRuleApplicationService"/>
    [OxRegistryApplicationService(typeof(IDiscountRuleApplicationService))]
    class ProxyDiscountRuleService : BaseProxyApplicationService, IDiscountRuleApplicationService
    {
        /// <summary>
        /// Each method posts its entity to the web method named by the string, which must match the
        /// server name exactly. The reply is read as ValnetiaIdResult and returned as an int
        /// result.
        /// </summary>
        public IDataResult<int> DiscountRuleLinkToProductPriceUpdate(IWSIdentity identity, IDiscountRuleLinkToProductPriceEntity discountRuleLinkToProductPriceEntity)
        {
            return InnerURLServices.CallWebMethodService<ValnetiaIdResult, IDiscountRuleLinkToProductPriceEntity>(this, "DiscountRuleLinkToProductPriceUpdate", identity, discountRuleLinkToProductPriceEntity);
        }

        /// <summary>
        /// The parameter name says product customer but the entity type is the custom price one;
        /// the method string follows the method name.
        /// </summary>
        public IDataResult<int> DiscountRuleCustomPriceUpdate(IWSIdentity identity, IDiscountRuleCustomPriceEntity discountRuleProductCustomerEntity)
        {
            return InnerURLServices.CallWebMethodService<ValnetiaIdResult, IDiscountRuleCustomPriceEntity>(this, "DiscountRuleCustomPriceUpdate", identity, discountRuleProductCustomerEntity);
        }

        public IDataResult<int> DiscountRuleProductFamilyCustomPriceUpdate(IWSIdentity identity, IDiscountRuleProductFamilyCustomPriceEntity discountRuleProductFamilyCustomPriceEntity)
        {
            return InnerURLServices.CallWebMethodService<ValnetiaIdResult, IDiscountRuleProductFamilyCustomPriceEntity>(this, "DiscountRuleProductFamilyCustomPriceUpdate", identity, discountRuleProductFamilyCustomPriceEntity);
        }

        /// <summary>
        /// See <see cref="IDiscountRuleApplicationService.DiscountRuleDelete(IWSIdentity, IDiscountRuleIdEntity)"/>
        /// </summary>
        /// <param name="identity"></param>
        /// <param name="discountRuleIdEntity"></param>
        /// <returns></returns>
        public IDataResult<int> DiscountRuleDelete(IWSIdentity identity, IDiscountRuleIdEntity discountRuleIdEntity)
        {
            // Like the other calls here, the reply is read as ValnetiaIdResult, not a plain int
            // result.
            return InnerURLServices.CallWebMethodService<ValnetiaIdResult, IDiscountRuleIdEntity>(this, "DiscountRuleDelete", identity, discountRuleIdEntity);
        }

        /// <summary>
        ///  See <see cref="IDiscountRuleApplicationService.DiscountRuleUpdateComputeMode(IWSIdentity, IDiscountRuleComputeModeEntity)"/>
        /// </summary>
        /// <param name="identity"></param>
        /// <param name="discountRuleComputeModeEntity"></param>
        /// <returns></returns>
        public IDataResult<int> DiscountRuleUpdateComputeMode(IWSIdentity identity, IDiscountRuleComputeModeEntity discountRuleComputeModeEntity)
        {
            return InnerURLServices.CallWebMethodService<ValnetiaIdResult, IDiscountRuleComputeModeEntity>(this, "DiscountRuleUpdateComputeMode", identity, discountRuleComputeModeEntity);
        }
    }
}
