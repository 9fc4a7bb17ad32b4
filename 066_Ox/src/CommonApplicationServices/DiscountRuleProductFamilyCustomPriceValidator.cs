using Ox.CommonApplicationServices.Contracts;

using Ox.Framework.Sys.Utils;

using Ox.Framework.Sys.PCL.Resources;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Validate DiscountRuleProductFamily entity
    /// </summary>
    public sealed class DiscountRuleProductFamilyCustomPriceValidator : AbstractServiceValidatorBase<IDiscountRuleProductFamilyCustomPriceEntity> 
    {
        #region Variables
        /// <summary>
        /// The longest family name allowed. 100 characters pass and 101 fail.
        /// </summary>
        private const int cst_FamilyNameLength = 100;
        #region Handlers
        private static readonly EntityValidateHandlers<IDiscountRuleProductFamilyCustomPriceEntity> handlers = init();
        private static EntityValidateHandlers<IDiscountRuleProductFamilyCustomPriceEntity> init()
        {
            // Only the family name is checked on this entity itself. The other handlers pass the
            // inner DiscountRuleEntity on to the shared discount rule checks.
            return new EntityValidateHandlers<IDiscountRuleProductFamilyCustomPriceEntity>()
            {
                ValidateProductFamilyName, ValidateDates, ValidateDiscountCoupon, ValidateDiscountRuleName, ValidateDiscountRuleValue, ValidateGridSteps
            };
        }
        #endregion Handlers
        #endregion Variables

        #region Validate
        /// <summary>
        /// Validate a product family 
        /// </summary>
        /// <param name="discountRuleProductFamilyCustomPrice"> Discount rule product family price</param>
        /// <param name="result">Result</param>
        private static void ValidateProductFamilyName(IDiscountRuleProductFamilyCustomPriceEntity discountRuleProductFamilyCustomPrice, ResultService result)
        {

            // A null, empty or whitespace-only name, or a null entity, is not reported here.
            if (
                    (discountRuleProductFamilyCustomPrice != null) &&
                    (!STRUtils.IsNullOrEmptyOrWhiteSpace(discountRuleProductFamilyCustomPrice.FamilyName)) &&
                    (discountRuleProductFamilyCustomPrice.FamilyName.Length > cst_FamilyNameLength)
                )
            {
                // The message gives the limit but not the name that was rejected.
                result.AppendLine(STRUtils.Format(SR.ProductFamilyTooLong, cst_FamilyNameLength));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// Validate dates on discount rule entity
        /// StartDate must be before EndDate
        /// </summary>
        /// <param name="discountRuleProductCustomer">Discount rule product customer</param>
        /// <param name="result">Result</param>
        private static void ValidateDates(IDiscountRuleProductFamilyCustomPriceEntity discountRuleProductCustomer, ResultService result)
        {
            // The dates, coupon, name, value and grid steps are all read from DiscountRuleEntity,
            // the inner rule holding the shared settings.
            InnerDiscountRuleValidator.ValidateDates(discountRuleProductCustomer.DiscountRuleEntity, result);

        }
        /// <summary>
        /// Validate a discount coupon on discount rule entity
        /// </summary>
        /// <param name="discountRuleProductCustomer">Discount rule product customer</param>
        /// <param name="result">Result</param>
        private static void ValidateDiscountCoupon(IDiscountRuleProductFamilyCustomPriceEntity discountRuleProductCustomer, ResultService result)
        {
            //On s'occupe du discount coupon de l'entité DiscountRule qui contient la partie en commun
            InnerDiscountRuleValidator.ValidateDiscountCoupon(discountRuleProductCustomer.DiscountRuleEntity, result);

        }
        /// <summary>
        /// Validate a discount rule name
        /// </summary>
        /// <param name="discountRuleProductCustomer">Discount rule product customer</param>
        /// <param name="result">Result</param>
        private static void ValidateDiscountRuleName(IDiscountRuleProductFamilyCustomPriceEntity discountRuleProductCustomer, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateDiscountRuleName(discountRuleProductCustomer.DiscountRuleEntity, result);
        }

        /// <summary>
        /// Validate a discount rule
        /// </summary>
        /// <param name="discountRuleProductCustomer">Discount rule product customer</param>
        /// <param name="result">Result</param>
        private static void ValidateDiscountRuleValue(IDiscountRuleProductFamilyCustomPriceEntity discountRuleProductCustomer, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateDiscountRuleValue(discountRuleProductCustomer.DiscountRuleEntity, result);
        }
        /// <summary>
        /// Validate grid steps on discount rule entity
        /// </summary>
        /// <param name="discountRuleProductCustomer">Discount rule product customer </param>
        /// <param name="result">Result</param>
        private static void ValidateGridSteps(IDiscountRuleProductFamilyCustomPriceEntity discountRuleProductCustomer, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateGridSteps(discountRuleProductCustomer.DiscountRuleEntity, result);
        }

        #endregion Validate


        #region ValidatHandlers
        protected override EntityValidateHandlers<IDiscountRuleProductFamilyCustomPriceEntity> ValidateHandlers
        {
            get
            {
                return handlers;
            }
        }
        #endregion ValidateHandlers
    }
}
