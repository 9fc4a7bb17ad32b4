/*
 * Checks brand entities through a static list of handler methods, each given the entity and a
 * shared ResultService. ValidateName bounds the name length, then ValnetiaEntityValidator checks
 * the id. The list reaches the base class through the ValidateHandlers override.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    internal sealed class BrandValidator : AbstractServiceValidatorBase<IBrandEntity>
    {
        #region Variables
        private const int cst_BrandNameLength = 100;

        #region Handlers
        /// <summary>
        /// Built once per type and shared by every BrandValidator instance.
        /// </summary>
        private static EntityValidateHandlers<IBrandEntity> handlers = init();
        private static EntityValidateHandlers<IBrandEntity> init()
        {
            return new EntityValidateHandlers<IBrandEntity>() {
                ValidateName, ValnetiaEntityValidator.ValidateValnetiaId<IBrandEntity>
            };
        }
        #endregion Handlers
        #endregion Variables

        #region Validate
        /// <summary>
        /// Validation Name
        /// </summary>
        /// <param name="Brand">Brand entity</param>
        /// <param name="result">Result</param>
		private static void ValidateName(IBrandEntity Brand, ResultService result)
		{
			// A null name passes, a 100-character name passes, and a 101-character name fails.
			if ((Brand.Name != null) && (Brand.Name.Length > cst_BrandNameLength))
			{
				// Both the offending name and the limit are passed into the message text.
				result.AppendLine(STRUtils.Format(SR.BrandNameTooLong, Brand.Name, cst_BrandNameLength));
				result.StatusCode = 500;
			}
		}
        #endregion Validate

        #region ValidatHandlers
        protected override EntityValidateHandlers<IBrandEntity> ValidateHandlers
        {
            get { return handlers; }
        }
        #endregion ValidateHandlers

    }
}
