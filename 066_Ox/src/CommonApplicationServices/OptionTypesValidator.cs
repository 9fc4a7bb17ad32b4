/*
 * Validates an option type entity with two handlers registered once in a static list: a local
 * name-length check, then ValnetiaEntityValidator.ValidateValnetiaId. A name failure is reported
 * by appending a message and setting StatusCode to 500, without setting IsError as the image
 * gallery checks do.
 */
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Ressources;
using Ox.InternalConstants.WebServiceCRUD;
using Ox.Sys.JalsaLio.Entity.Helpers;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Checks the option type name length, then the Valnetia id.
    /// </summary>
    internal sealed class OptionTypesValidator : AbstractServiceValidatorBase<IOptionTypesEntity>
    {
        // static const used to avoid unnecessary  reoccurring delegate construction
        private static readonly EntityValidateHandlers<IOptionTypesEntity> handlers = init();

        #region Constants
        /// <summary>
        /// Maximum Name length; an overlong name is reported with the category message
        /// SR.CategoryNameTooLong.
        /// </summary>
        private const int cst_CategoryNameLength = 50;
        #endregion

        private static EntityValidateHandlers<IOptionTypesEntity> init()
        {
            EntityValidateHandlers<IOptionTypesEntity> retval = new EntityValidateHandlers<IOptionTypesEntity>();

            retval.Add(new ValidateHandler<IOptionTypesEntity, ResultService>(ValidateName));
            retval.Add(new ValidateHandler<IOptionTypesEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId));
            return retval;
        }

        /// <summary>
        /// A null Name passes. A 51-character Name fails while one of 50 passes. The name is not
        /// trimmed, so surrounding spaces count toward the limit.
        /// </summary>
        private static void ValidateName(IOptionTypesEntity optionTypes, ResultService result)
        {
            if (optionTypes.Name != null && optionTypes.Name.Length > cst_CategoryNameLength)
            {
                result.AppendLine(STRUtils.Format(SR.CategoryNameTooLong, optionTypes.Name, cst_CategoryNameLength));
                result.StatusCode = 500;
            }
        }

        protected override EntityValidateHandlers<IOptionTypesEntity> ValidateHandlers
        {
            get
            {
                return handlers;
            }
        }
    }
}
