/*
 * Validates an option value entity with two handlers held in a static list built once: a local
 * check of Name length, then ValnetiaEntityValidator.ValidateValnetiaId. A name failure appends a
 * message and sets StatusCode to 500; IsError is left unchanged.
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
    /// Checks the option value name length, then the Valnetia id.
    /// </summary>
    internal sealed class OptionValuesValidator : AbstractServiceValidatorBase<IOptionValuesEntity>
    {
        // static const used to avoid unnecessary  reoccurring delegate construction
        private static readonly EntityValidateHandlers<IOptionValuesEntity> handlers = init();

        /// <summary>
        /// Maximum Name length; exceeding it reuses the shared SR.CategoryNameTooLong message.
        /// </summary>
        private const int cst_NameLength = 50;

        private static EntityValidateHandlers<IOptionValuesEntity> init()
        {
            EntityValidateHandlers<IOptionValuesEntity> retval = new EntityValidateHandlers<IOptionValuesEntity>();

            retval.Add(new ValidateHandler<IOptionValuesEntity, ResultService>(ValidateName));
            retval.Add(new ValidateHandler<IOptionValuesEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId));
            return retval;
        }

        /// <summary>
        /// A null Name passes. Example: a 50-character name passes and a 51-character name fails.
        /// The value is measured as given, untrimmed.
        /// </summary>
        private static void ValidateName(IOptionValuesEntity OptionValues, ResultService result)
        {
            if (OptionValues.Name != null && OptionValues.Name.Length > cst_NameLength)
            {
                result.AppendLine(STRUtils.Format(SR.CategoryNameTooLong, OptionValues.Name, cst_NameLength));
                result.StatusCode = 500;
            }
        }

        protected override EntityValidateHandlers<IOptionValuesEntity> ValidateHandlers
        {
            get
            {
                return handlers;
            }
        }
    }
}
