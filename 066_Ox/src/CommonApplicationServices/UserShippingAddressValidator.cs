/*
 * Checks a user shipping address entity field by field and collects every problem it finds in one
 * ResultService, instead of stopping at the first. A static list of handler delegates is built
 * once, when the type is first used. It holds one check per field plus the generic Valnetia id
 * check from ValnetiaEntityValidator, and the ValidateHandlers override hands that list to the
 * base class. Each check tests whether a field is present, whether it fits a maximum length, or
 * both. On failure it appends a localized message and sets the status code. GetInformation
 * rewrites each message so that it names the label and email of the address that failed.
 */
using System.Text;

using Ox.Framework.Sys.Logging;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// All checks are static and share one handler list, so every instance of this validator
    /// applies exactly the same rules and holds no state of its own.
    /// </summary>
    internal sealed class UserShippingAddressValidator : AbstractServiceValidatorBase<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity>
    {

        /// <summary>
        /// Filled once by init() during type initialization. Adding a field check means writing a
        /// static method that takes the entity and a ResultService, then listing it in init(); a
        /// method that is not listed there never runs.
        /// </summary>
        private static readonly EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity> handlers = init();
        /// <summary>
        /// A compile-time constant, so it is already available even though handlers is declared and
        /// initialized above it. It is the only limit kept in a named constant. Every other limit
        /// is a literal written twice, once in the condition and once in the message arguments, so
        /// both copies must change together.
        /// </summary>
        private const int cst_AddressLabelLength = 64;

        private static EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity> init()
        {
            // One entry per check. An entity with several faults gets one message per failing
            // check, all appended to the same ResultService.
            EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity> init = new EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity>()
            {
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateAddressLabel),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateFirstName),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateLastName),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateEmail),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateCompany),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateAddress),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateAddressL1),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateAddressL2),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateAddressL3),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateAddressL4),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateCity),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateState),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateZipCode),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidatePhone),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateCountryISOCode),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValidateTitle),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity>)
            };

            return init;
        }

        /// <summary>
        /// The presence test uses IsNullOrEmpty, but the length test skips whitespace-only values.
        /// A label made only of spaces therefore passes both tests. A 65-character label fails the
        /// second test (65 &gt; 64), while a 64-character label passes.
        /// </summary>
        private static void ValidateAddressLabel(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If address label is null or empty
            if (STRUtils.IsNullOrEmpty(UserAddress.AddressLabel))
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.AddressLabelMandatory)));
                result.StatusCode = StatusCode.FieldMissing;
            }

            // If address label is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.AddressLabel) && UserAddress.AddressLabel.Length > cst_AddressLabelLength)
            {
                // The format receives the offending label and the limit, so the message can show
                // both.
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.AddressLabelTooLong, UserAddress.AddressLabel, cst_AddressLabelLength)));
                // Too-long values set FieldMissing as well, so the status code alone cannot tell a
                // missing field from an oversized one; only the message text can.
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        /// <summary>
        /// Required, and at most two characters long. "FR" passes and "FRA" fails (3 &gt; 2). A
        /// single character also passes, because no minimum length is checked. As with the label, a
        /// whitespace-only code passes both tests.
        /// </summary>
        private static void ValidateCountryISOCode(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If Country ISO Code is null or empty
            if (STRUtils.IsNullOrEmpty(UserAddress.CountryISOCode))
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.CountryISOCodeMandatory)));
                result.StatusCode = StatusCode.FieldMissing;
            }

            // If Country ISO Code is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.CountryISOCode) && UserAddress.CountryISOCode.Length > 2)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingCountryISOCodeTooLong, UserAddress.CountryISOCode, 2)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        /// <summary>
        /// Optional field: null, empty or whitespace names are accepted, and only names longer than
        /// 30 characters are reported.
        /// </summary>
        private static void ValidateFirstName(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If shipping address first name is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.FirstName) && UserAddress.FirstName.Length > 30)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingFirstNameTooLong, UserAddress.FirstName, 30)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        /// <summary>
        /// Optional like the first name, but the limit is 50 characters, so a 40-character last
        /// name passes.
        /// </summary>
        private static void ValidateLastName(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If shipping address last name is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.LastName) && UserAddress.LastName.Length > 50)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingLastNameTooLong, UserAddress.LastName, 50)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }
        
        /// <summary>
        /// The email is required only when OxId is null or zero. An entity whose OxId holds a
        /// nonzero value may have no email at all.
        /// </summary>
        private static void ValidateEmail(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If Email is null
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.Email) && !(UserAddress.OxId.HasValue && UserAddress.OxId != 0))
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserEmailIsEmpty)));
                result.StatusCode = StatusCode.FieldMissing;
                // Returning here stops a missing email from also producing the too-long and syntax
                // messages below.
                return;
            }

            // If Email is too long
            if (UserAddress.Email != null && UserAddress.Email.Length > 50)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserEmailTooLong, UserAddress.Email, 50)));
                result.StatusCode = StatusCode.FieldMissing;
            }

            // If Email address syntax is not valid
            if ((!UserAddress.OxId.HasValue || UserAddress.OxId == 0) && !RegexUtils.IsValidEMailAddress(UserAddress.Email, 50))
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.InvalidEmail, UserAddress.Email)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        private static void ValidateCompany(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If shipping address company is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.Company) && UserAddress.Company.Length > 50)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingCompanyTooLong, UserAddress.Company, 50)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        /// <summary>
        /// The address counts as present if any one of Address, AddressL1 or AddressStreet holds
        /// non-blank text. For example, Address empty with AddressStreet "1 Main St" passes. Only
        /// the length of Address is checked here; AddressL1 has its own handler, and AddressStreet
        /// has none in this list.
        /// </summary>
        private static void ValidateAddress(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If Address is null
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.Address) && STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.AddressL1) && STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.AddressStreet))
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format( Ox.CommonApplicationServices.Ressources.SR.AddressMandatory)));
                result.StatusCode = StatusCode.FieldMissing;
            }

            // If shipping address is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.Address) && UserAddress.Address.Length > 255)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingAddressTooLong, UserAddress.Address, 255)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }
        private static void ValidateAddressL1(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If shipping address line 1 is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.AddressL1) && UserAddress.AddressL1.Length > 60)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingAddressL1TooLong, UserAddress.AddressL1, 60)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }
        private static void ValidateAddressL2(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If shipping address line 2 is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.AddressL2) && UserAddress.AddressL2.Length > 60)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingAddressL2TooLong, UserAddress.AddressL2, 60)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }
        private static void ValidateAddressL3(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If shipping address line 3 is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.AddressL3) && UserAddress.AddressL3.Length > 60)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingAddressL3TooLong, UserAddress.AddressL3, 60)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }
        private static void ValidateAddressL4(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If shipping address line 4 is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.AddressL4) && UserAddress.AddressL4.Length > 255)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingAddressL4TooLong, UserAddress.AddressL4, 255)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        /// <summary>
        /// City is required, and a whitespace-only city counts as missing. The length test only
        /// guards against null, so a city of 51 spaces gets both the mandatory message and the
        /// too-long message.
        /// </summary>
        private static void ValidateCity(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If city is null or empty
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.City))
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.CityMandatory)));
                result.StatusCode = StatusCode.FieldMissing;
            }

            // If city is too long
            if (UserAddress.City != null && UserAddress.City.Length > 50)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingCityTooLong, UserAddress.City, 50)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        private static void ValidateState(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If shipping address state is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.State) && UserAddress.State.Length > 30)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingStateTooLong, UserAddress.State, 30)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        /// <summary>
        /// Required, at most 20 characters. A blank zip code is reported once, as missing, because
        /// the second test skips blanks. A 21-character zip code is reported once, as too long.
        /// </summary>
        private static void ValidateZipCode(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If ZipCode is null or empty
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.ZipCode))
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.ZipCodeMandatory)));
                result.StatusCode = StatusCode.FieldMissing;
            }

            // If Zipcode is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.ZipCode) && UserAddress.ZipCode.Length > 20)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingZipCodeTooLong, UserAddress.ZipCode, 20)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        /// <summary>
        /// Optional, only length-checked (at most 30). No format or character check is applied to
        /// the phone number.
        /// </summary>
        private static void ValidatePhone(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If shipping address phone is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.Phone) && UserAddress.Phone.Length > 30)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserShippingPhoneTooLong, UserAddress.Phone, 30)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        /// <summary>
        /// Optional title, reported when it is longer than 30 characters.
        /// </summary>
        private static void ValidateTitle(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, ResultService result)
        {
            // If shipping address title is too long
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(UserAddress.Title) && UserAddress.Title.Length > 30)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserTitleTooLong, UserAddress.Title, 30)));
                result.StatusCode = StatusCode.FieldMissing;
            }

            // If shipping address title is too long
            if (UserAddress.Title != null && UserAddress.Title.Length > 30)
            {
                result.AppendLine(GetInformation(UserAddress, STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.UserTitleTooLong, UserAddress.Title, 30)));
                result.StatusCode = StatusCode.FieldMissing;
            }
        }

        /// <summary>
        /// Builds the text stored in the result from these parts in order: the message without its
        /// last character, the InShippingAddress text, the label in double quotes if non-empty, the
        /// RelatedToMail text formatted with the email if non-empty, and a closing period. A
        /// message that ends in a period therefore keeps a single final period after the details
        /// are inserted. Message must hold at least one character, or Substring(0, -1) throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        private static string GetInformation(Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity UserAddress, string Message)
        {
            StringBuilder sb = new StringBuilder(Message.Substring(0, Message.Length - 1));

            // Passed to AppendFormat with no arguments, so the resource text is still parsed as a
            // format string, and any literal braces in it must be escaped.
            sb.AppendFormat(Ox.CommonApplicationServices.Ressources.SR.InShippingAddress);

            // Uses string.IsNullOrEmpty, so a whitespace-only label is still written, in quotes,
            // as " ".
            if (!string.IsNullOrEmpty(UserAddress.AddressLabel))
            {
                sb.AppendFormat("\"{0}\"", UserAddress.AddressLabel);
            }
            // With both fields empty, the message ends right after the InShippingAddress text,
            // followed by the period.
            if (!string.IsNullOrEmpty(UserAddress.Email))
            {
                sb.AppendFormat(Ox.CommonApplicationServices.Ressources.SR.RelatedToMail, UserAddress.Email);
            }
            
            sb.Append(".");

            return sb.ToString();
        }

        /// <summary>
        /// Hands the static list to the base class. Each call returns the same instance built by
        /// init().
        /// </summary>
        protected override EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IUserShippingAddressEntity> ValidateHandlers
        {
            get { return UserShippingAddressValidator.handlers; }
        }

    }
}
