/*
 * Checks a custom-price discount entity by reusing the shared discount-rule checks. Each private
 * handler takes the entity's DiscountRuleEntity and passes it, with the same ResultService, to the
 * matching InnerDiscountRuleValidator method, so messages from every check collect in one result.
 * The handler list is built once into a static field and handed out by the ValidateHandlers
 * override. The inner checks return at once on a null rule, so an entity without a
 * DiscountRuleEntity draws no rule messages, only whatever ValidateValnetiaId reports on the
 * entity itself.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio;

namespace Ox.CommonApplicationServices
{
    /// <summary >
    /// Validator for <see cref="IDiscountRuleCustomPriceEntity"/> Entitiy
    /// </summary >
    /// <seealso cref="IDiscountRuleCustomPriceEntity" />
    public sealed class DiscountRuleCustomPriceValidator : AbstractServiceValidatorBase<IDiscountRuleCustomPriceEntity>
    {
        #region Fields (1)

        /// <summary>
        /// List of Validate handlers for validation
        /// </summary>
        private static readonly EntityValidateHandlers<IDiscountRuleCustomPriceEntity> handlers = init();

        #endregion Fields

        #region Methods

        /// <summary>
        /// Lists five wrappers around the shared rule checks plus ValidateValnetiaId, which
        /// receives the whole entity rather than its rule. Adding a check means adding a handler
        /// here.
        /// </summary>
        private static EntityValidateHandlers<IDiscountRuleCustomPriceEntity> init()
        {
            return new EntityValidateHandlers<IDiscountRuleCustomPriceEntity>
            {
                new ValidateHandler<IDiscountRuleCustomPriceEntity, ResultService>(ValidateDates),
                new ValidateHandler<IDiscountRuleCustomPriceEntity, ResultService>(ValidateDiscountCoupon),
                new ValidateHandler<IDiscountRuleCustomPriceEntity, ResultService>(ValidateDiscountRuleName),
                new ValidateHandler<IDiscountRuleCustomPriceEntity, ResultService>(ValidateDiscountRuleValue),
                new ValidateHandler<IDiscountRuleCustomPriceEntity, ResultService>(ValidateGridSteps),
                new ValidateHandler<IDiscountRuleCustomPriceEntity, ResultService>(Ox.Sys.JalsaLio.Entity.Helpers.ValnetiaEntityValidator.ValidateValnetiaId)
            };
        }

        private static void ValidateDates(IDiscountRuleCustomPriceEntity discountRuleProductCustomer, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateDates(discountRuleProductCustomer.DiscountRuleEntity, result);
        }

        private static void ValidateDiscountCoupon(IDiscountRuleCustomPriceEntity discountRuleProductCustomer, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateDiscountCoupon(discountRuleProductCustomer.DiscountRuleEntity, result);            
        }

        private static void ValidateDiscountRuleName(IDiscountRuleCustomPriceEntity discountRuleProductCustomer, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateDiscountRuleName(discountRuleProductCustomer.DiscountRuleEntity, result);            
        }

        private static void ValidateDiscountRuleValue(IDiscountRuleCustomPriceEntity discountRuleProductCustomer, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateDiscountRuleValue(discountRuleProductCustomer.DiscountRuleEntity, result);            
        }

        /// <summary>
        /// This check can change the rule: the inner grid check writes clamped lower step values
        /// back onto the DiscountRuleEntity.
        /// </summary>
        private static void ValidateGridSteps(IDiscountRuleCustomPriceEntity discountRuleProductCustomer, ResultService result)
        {
            InnerDiscountRuleValidator.ValidateGridSteps(discountRuleProductCustomer.DiscountRuleEntity, result);
        }

        /// <summary>
        /// Returns the one static list, so the handlers are not rebuilt per call.
        /// </summary>
        protected override EntityValidateHandlers<IDiscountRuleCustomPriceEntity> ValidateHandlers
        {
            get { return handlers; }
        }
        #endregion Methods
    }
}
