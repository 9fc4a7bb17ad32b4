/*
 * Holds two validators for user shipping addresses. UserShippingAddressIdValidator requires an
 * address id and then runs the shared ValnetiaId check. UserShippingAddressLabelsValidator checks
 * that labels are not blank, checks the email, and then runs the same ValnetiaId check. Each
 * validator builds its handler list once into a static field and exposes it to the base class
 * through ValidateHandlers. A failed check appends a formatted message and sets StatusCode to 500
 * without returning, so one email can produce more than one message.
 */
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Entity.Helpers;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    internal sealed class UserShippingAddressIdValidator : AbstractServiceValidatorBase<IUserShippingAddressIdEntity>
    {
        static private EntityValidateHandlers<IUserShippingAddressIdEntity> handlers = init();

        /// <summary>
        /// Init ValidateHandlers. You must add at end of this method your Validate Handler.
        /// </summary>
        static EntityValidateHandlers<IUserShippingAddressIdEntity> init()
        {
            return new EntityValidateHandlers<IUserShippingAddressIdEntity>(
                new ValidateHandler<IUserShippingAddressIdEntity, ResultService>(ValidateAddressId),
                new ValidateHandler<IUserShippingAddressIdEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId<IUserShippingAddressIdEntity>)
                );
        }

        /// <summary>Validate AddressId.</summary>
        /// <param name="userAddressId">UserShippingAddress entity.</param>
        /// <param name="result">Validator result.</param>
        private static void ValidateAddressId(IUserShippingAddressIdEntity userAddressId, ResultService result)
        {
            // Null and 0 both count as a missing id.
            if (userAddressId.OxId == null || userAddressId.OxId == 0)
            {
                result.AppendLine(STRUtils.Format(SR.ShippingAddressIDMandatory));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// AbstractValidator protected members.
        /// </summary>
        protected override EntityValidateHandlers<IUserShippingAddressIdEntity> ValidateHandlers
        {
            get { return handlers; }
        }
    }

    internal sealed class UserShippingAddressLabelsValidator : AbstractServiceValidatorBase<IUserShippingAddressLabelsEntity>
    {
        static private EntityValidateHandlers<IUserShippingAddressLabelsEntity> handlers = init();

        /// <summary>
        /// Init ValidateHandlers. You must add at end of this method your Validate Handler.
        /// </summary>
        static EntityValidateHandlers<IUserShippingAddressLabelsEntity> init()
        {
            return new EntityValidateHandlers<IUserShippingAddressLabelsEntity>(
                new ValidateHandler<IUserShippingAddressLabelsEntity, ResultService>(ValidateLabels),
                new ValidateHandler<IUserShippingAddressLabelsEntity, ResultService>(ValidateEmail),
                new ValidateHandler<IUserShippingAddressLabelsEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId<IUserShippingAddressLabelsEntity>)
                );
        }

        /// <summary>Validate Shipping address labels.</summary>
        /// <param name="UserAddressLabels">UserShippingAddress with only labels entity.</param>
        /// <param name="result">Validator result.</param>
        private static void ValidateLabels(IUserShippingAddressLabelsEntity UserAddressLabels, ResultService result)
        {
            // Whitespace-only labels are treated the same as null or empty ones.
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddressLabels.Labels))
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingLabelsEmpty));
                result.StatusCode = 500;
            }
        }

        /// <summary>Validate Email from Shipping address labels.</summary>
        /// <param name="UserAddressLabels">UserShippingAddress with only labels entity.</param>
        /// <param name="result">Validator result.</param>
        private static void ValidateEmail(IUserShippingAddressLabelsEntity UserAddressLabels, ResultService result)
        {
            // Email is required only when there is no OxId. For example, OxId 0 with Email "  "
            // fails here, while OxId 7 with Email null goes to the else branch and passes.
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddressLabels.Email) && (UserAddressLabels.OxId == null || UserAddressLabels.OxId == 0))
            {
                result.AppendLine(STRUtils.Format(SR.UserEmailIsEmpty));
                result.StatusCode = 500;
            }
            else
            {
                // The 50-character limit applies to any non-null email, whether or not an OxId is
                // set, so a 51-character email fails.
                if (UserAddressLabels.Email != null && UserAddressLabels.Email.Length > 50)
                {
                    result.AppendLine(STRUtils.Format(SR.UserEmailTooLong, UserAddressLabels.Email, 50));
                    result.StatusCode = 500;
                }

                // The format check runs only for entities without an OxId. An entity with an OxId
                // keeps any email format, subject only to the length check above.
                if ((UserAddressLabels.OxId == null || UserAddressLabels.OxId == 0) &&
                    !RegexUtils.IsValidEMailAddress(UserAddressLabels.Email, 50))
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidEmail, UserAddressLabels.Email));
                    result.StatusCode = 500;
                }
            }
        }

        /// <summary>
        /// AbstractValidator protected members.
        /// </summary>
        protected override EntityValidateHandlers<IUserShippingAddressLabelsEntity> ValidateHandlers
        {
            get { return handlers; }
        }
    }
}
