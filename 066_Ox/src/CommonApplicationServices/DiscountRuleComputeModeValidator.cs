/*
 * Accepts a discount rule compute mode only when ComputeMode lies between 0 and 4 inclusive. The
 * single handler sits in a static read-only list returned by ValidateHandlers, and unlike the
 * brand and campaign validators no id check is registered.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Validate DiscountRuleComputeMode entity
    /// </summary>
    public sealed class DiscountRuleComputeModeValidator : AbstractServiceValidatorBase<IDiscountRuleComputeModeEntity> 
    {
        #region Variables
        #region Handlers
        /// <summary>
        /// Readonly, so the list reference cannot be swapped after type initialization.
        /// </summary>
        private static readonly EntityValidateHandlers<IDiscountRuleComputeModeEntity> handlers = init();
        private static EntityValidateHandlers<IDiscountRuleComputeModeEntity> init()
        {
            return new EntityValidateHandlers<IDiscountRuleComputeModeEntity>()
            {
                ValidateDiscountRuleComputeMode
            };
        }
        #endregion Handlers
        #endregion Variables

        #region Validate
        /// <summary>
        /// Validate DiscountRule
        /// </summary>
        /// <param name="discountRuleComputeModeEntity">DiscountRuleComputeModeEntity </param>
        /// <param name="result">Result</param>
        private static void ValidateDiscountRuleComputeMode(IDiscountRuleComputeModeEntity discountRuleComputeModeEntity, ResultService result)
        {
            // Both ends are inclusive: 0 and 4 pass, while -1 or 5 fail.
            if(discountRuleComputeModeEntity.ComputeMode<0 || discountRuleComputeModeEntity.ComputeMode > 4) 
            {
                // The bounds are passed as literals, so changing the accepted range means editing
                // both the test above and this call.
                result.AppendLine(STRUtils.Format(SR.InvalidDiscountRuleComputeMode, 0, 4));
                result.StatusCode = 500;
            }
        }

        #endregion Validate


        #region ValidatHandlers
        protected override EntityValidateHandlers<IDiscountRuleComputeModeEntity> ValidateHandlers
        {
            get
            {
                return handlers;
            }
        }
        #endregion ValidateHandlers
    }
}
