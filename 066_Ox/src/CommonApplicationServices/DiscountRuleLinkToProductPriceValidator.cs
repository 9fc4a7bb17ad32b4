/*
 * Checks a discount rule tied to a product price. It runs the same shared rule checks as the
 * custom-price validator, reached through wrappers that unwrap DiscountRuleEntity, plus its own
 * price index range check on the entity itself. All handlers write into one ResultService, and the
 * list is built once in a static field returned by ValidateHandlers. A null DiscountRuleEntity
 * makes the five rule wrappers add nothing, while the price index and ValidateValnetiaId checks
 * still see the entity.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;

namespace Ox.CommonApplicationServices
{
    /// <summary >
    /// Validator for <see cref="IDiscountRuleLinkToProductPriceEntity"/> Entitiy
    /// </summary >
    /// <seealso cref="IDiscountRuleLinkToProductPriceEntity" />
    public sealed class DiscountRuleLinkToProductPriceValidator : AbstractServiceValidatorBase<IDiscountRuleLinkToProductPriceEntity>
    {
        #region public const

        private const int cst_DiscountCouponLength = 20;
        private const int cst_DiscountRuleNameLength = 50;
        private const int cst_NameLength = 50;

        #endregion public const

        #region Fields (1)

        /// <summary>
        /// List of Validate handlers for validation
        /// </summary>
        private static readonly EntityValidateHandlers<IDiscountRuleLinkToProductPriceEntity> handlers = init();

        #endregion Fields

        #region Methods

        private static EntityValidateHandlers<IDiscountRuleLinkToProductPriceEntity> init()
        {
            // Same order as the shared rule checks, with ValidatePriceIndex placed after the grid
            // steps and before ValidateValnetiaId.
            return new EntityValidateHandlers<IDiscountRuleLinkToProductPriceEntity>
            {
                new ValidateHandler<IDiscountRuleLinkToProductPriceEntity, ResultService>(ValidateDates),
                new ValidateHandler<IDiscountRuleLinkToProductPriceEntity, ResultService>(ValidateDiscountCoupon),
                new ValidateHandler<IDiscountRuleLinkToProductPriceEntity, ResultService>(ValidateDiscountRuleName),
                new ValidateHandler<IDiscountRuleLinkToProductPriceEntity, ResultService>(ValidateDiscountRuleValue),
                new ValidateHandler<IDiscountRuleLinkToProductPriceEntity, ResultService>(ValidateGridSteps),
                new ValidateHandler<IDiscountRuleLinkToProductPriceEntity, ResultService>(ValidatePriceIndex),
                new ValidateHandler<IDiscountRuleLinkToProductPriceEntity, ResultService>(Ox.Sys.JalsaLio.Entity.Helpers.ValnetiaEntityValidator.ValidateValnetiaId)
            };
        }

        /// <summary>
        /// Fails with status 500 when PriceIndex falls outside the allowed range. The message
        /// receives the bad value and both bounds, so the user sees what was sent and what is
        /// allowed.
        /// </summary>
        private static void ValidatePriceIndex(IDiscountRuleLinkToProductPriceEntity discountRuleProduct, ResultService result)
        {
            // Both bounds are inclusive: 1 and 10 pass, while 0 adds a message formatted with 0, 1
            // and 10, and 11 fails the same way.
            if (discountRuleProduct.PriceIndex < 1 || discountRuleProduct.PriceIndex > 10)
            {
                result.AppendLine(STRUtils.Format(SR.InvalidPriceIndex, discountRuleProduct.PriceIndex, 1, 10));
                // Marks failure through StatusCode rather than IsError, like the shared coupon,
                // name, value and grid checks and unlike the shared date checks.
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// The shared date check returns without a message when the DiscountRuleEntity is null.
        /// </summary>
        private static void ValidateDates(IDiscountRuleLinkToProductPriceEntity discountRuleProduct, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateDates(discountRuleProduct.DiscountRuleEntity, result);
        }

        private static void ValidateDiscountCoupon(IDiscountRuleLinkToProductPriceEntity discountRuleProduct, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateDiscountCoupon(discountRuleProduct.DiscountRuleEntity, result);            
        }

        private static void ValidateDiscountRuleName(IDiscountRuleLinkToProductPriceEntity discountRuleProduct, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateDiscountRuleName(discountRuleProduct.DiscountRuleEntity, result);            
        }

        private static void ValidateDiscountRuleValue(IDiscountRuleLinkToProductPriceEntity discountRuleProduct, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateDiscountRuleValue(discountRuleProduct.DiscountRuleEntity, result);            
        }

        /// <summary>
        /// This check can change the rule: lower step values above the int maximum are clamped in
        /// place and stored back.
        /// </summary>
        private static void ValidateGridSteps(IDiscountRuleLinkToProductPriceEntity discountRuleProduct, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateGridSteps(discountRuleProduct.DiscountRuleEntity, result);            
        }

        protected override EntityValidateHandlers<IDiscountRuleLinkToProductPriceEntity> ValidateHandlers
        {
            get { return handlers; }
        }
        #endregion Methods
    }
}
