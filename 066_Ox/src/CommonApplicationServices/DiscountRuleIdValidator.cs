/*
 * Validates discount rule id entities with two handlers: a name check that applies only to
 * entities whose OxId is null or zero, and ValnetiaEntityValidator's id check. The name rules
 * themselves live in InnerDiscountRuleValidator, which receives this entity directly.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Validate DiscountRuleId entity
    /// </summary>
    public sealed class DiscountRuleIdValidator : AbstractServiceValidatorBase<IDiscountRuleIdEntity> 
    {
        #region Variables
        #region Handlers
        private static readonly EntityValidateHandlers<IDiscountRuleIdEntity> handlers = init();
        private static EntityValidateHandlers<IDiscountRuleIdEntity> init()
        {
            // The name check comes first in the list, then the id check.
            return new EntityValidateHandlers<IDiscountRuleIdEntity>()
            {
                ValidateDiscountRuleName,
                ValnetiaEntityValidator.ValidateValnetiaId<IDiscountRuleIdEntity>
            };
        }
        #endregion Handlers
        #endregion Variables

        #region Validate
        /// <summary>
        /// Validate a discount rule name
        /// </summary>
        /// <param name="discountRuleIdEntity">Discount rule id entity</param>
        /// <param name="result">Result</param>
        private static void ValidateDiscountRuleName(IDiscountRuleIdEntity discountRuleIdEntity, ResultService result)
        {
            // Only a null or zero OxId leads to the name check. With OxId 12 it is skipped, and
            // only the id handler in the list still examines the entity.
            if ((discountRuleIdEntity.OxId == null) || (discountRuleIdEntity.OxId == 0))
            {
                //On teste l'entité DiscountRule qui contient la partie en commun
                InnerDiscountRuleValidator.ValidateDiscountRuleName(discountRuleIdEntity, result);
            }
        }
        #endregion Validate


        #region ValidatHandlers
        protected override EntityValidateHandlers<IDiscountRuleIdEntity> ValidateHandlers
        {
            get
            {
                return handlers;
            }
        }
        #endregion ValidateHandlers
    }
}
