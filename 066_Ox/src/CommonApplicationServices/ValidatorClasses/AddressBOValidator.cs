/*
 * Checks an address object field by field and records every problem in a shared ResultService
 * instead of stopping at the first one. The constructor registers nine handlers in the handlers
 * list, starting with the null-instance check. Every other handler returns early on a null
 * address, so a missing address yields just the one mandatory-address message. Street, city, zip
 * code and country code are required and length-checked; floor, building, other info and state are
 * only length-checked. The internal static Valid* length checks need no instance and are reused by
 * the per-field handlers.
 */
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.Utils;
using System.Text;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices.ValidatorClasses
{
    /// <summary>
    /// Address Validator
    /// </summary>
    internal class AddressBOValidator : AbstractServiceValidatorBase<IAddressBO>
    {
        /// <summary>
        /// Maximum character counts: 38 applies to every free-text line (floor, building, street,
        /// other info and city), 30 to state, 2 to the country code and 20 to the zip code.
        /// </summary>
        private const int cst_AddressLine = 38;
        private const int cst_State = 30;
        private const int cst_CountryISOCode = 2;
        private const int cst_ZipCode = 20;

        /// <summary>
        /// Validation handlers
        /// </summary>
        private EntityValidateHandlers<IAddressBO> handlers;
        /// <summary>
        /// Validation handlers
        /// </summary>
        protected override EntityValidateHandlers<IAddressBO> ValidateHandlers { get { return handlers; } }
        /// <summary>
        /// Resource key of the owning entity's name. It is resolved on each read of SREntityName
        /// and inserted into the mandatory-field messages.
        /// </summary>
        private string srName;

        /// <summary>
        /// Short reference name for main entity
        /// </summary>
        private string SREntityName
        {
            // Looks the key up in the resource manager every time, so the text follows the current
            // UI culture. ResourceManager.GetString returns null for a key it does not hold.
            get { return SR.ResourceManager.GetString(srName); }
        }

        /// <summary>
        /// Null or empty input passes; only a value longer than the limit fails. A 40-character
        /// line gives the too-long message with the value and 38, and sets StatusCode to 500.
        /// Whitespace counts toward the length because the value is not trimmed.
        /// </summary>
        internal static void ValidAddressLine(string addressline, ResultService result)
        {
            if (!STRUtils.IsNullOrEmpty(addressline) && addressline.Length > cst_AddressLine)
            {
                result.AppendLine(STRUtils.Format(SR.LineAddressTooLong, addressline, cst_AddressLine));
                result.StatusCode = 500;
            }
        }

        internal static void ValidState(string state, ResultService result)
        {
            if (!STRUtils.IsNullOrEmpty(state) && state.Length > cst_State)
            {
                result.AppendLine(STRUtils.Format(SR.StateTooLong, state, cst_State));
                result.StatusCode = 500;
            }
        }

        internal static void ValidZipCode(string zipCode, ResultService result)
        {
            if (!STRUtils.IsNullOrEmpty(zipCode) && zipCode.Length > cst_ZipCode)
            {
                result.AppendLine(STRUtils.Format(SR.ZipCodeTooLong, zipCode, cst_ZipCode));
                result.StatusCode = 500;
            }
        }

        internal static void ValidCountryISOCode(string countryISOCode, ResultService result)
        {
            // Only the upper bound is checked: a one-letter code passes, while a three-letter code
            // fails because 3 is greater than 2.
            if (!STRUtils.IsNullOrEmpty(countryISOCode) && countryISOCode.Length > cst_CountryISOCode)
            {
                result.AppendLine(STRUtils.Format(SR.CountryISOCodeTooLong, countryISOCode, cst_CountryISOCode));
                result.StatusCode = 500;
            }
        }

        private void ValidateBillingAddressFloor(IAddressBO addressBO, ResultService result)
        {

            if (addressBO == null)
            {
                return;
            }

            ValidAddressLine(addressBO.Floor, result);
        }

        private void ValidateBillingAddressBuilding(IAddressBO addressBO, ResultService result)
        {

            if (addressBO == null)
            {
                return;
            }

            ValidAddressLine(addressBO.Building, result);
        }

        private void ValidateBillingAddressStreet(IAddressBO addressBO, ResultService result)
        {

            if (addressBO == null)
            {
                return;
            }

            // A blank or whitespace-only street gives the mandatory message and skips the length
            // check, so this field never yields both messages.
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(addressBO.Street))
            {
                result.AppendLine(STRUtils.Format(SR.OrderContactAddressStreetMandatory, SREntityName));
                result.StatusCode = 500;
            }
            else
            {
                ValidAddressLine(addressBO.Street, result);
            }
        }

        private void ValidateBillingAddressOtherInfo(IAddressBO addressBO, ResultService result)
        {

            if (addressBO == null)
            {
                return;
            }

            ValidAddressLine(addressBO.OtherInfo, result);
        }

        private void ValidateBillingCity(IAddressBO addressBO, ResultService result)
        {

            if (addressBO == null)
            {
                return;
            }

            if (STRUtils.IsNullOrEmptyOrWhiteSpace(addressBO.City))
            {
                result.AppendLine(STRUtils.Format(SR.OrderContactAddressCityMandatory, SREntityName));
                result.StatusCode = 500;
            }
            else
            {
                // City shares the 38-character address-line limit rather than having its own
                // constant.
                ValidAddressLine(addressBO.City, result);
            }
        }

        private void ValidateBillingState(IAddressBO addressBO, ResultService result)
        {

            if (addressBO == null)
            {
                return;
            }

            // State is optional: an empty value passes, and only a value over 30 characters fails.
            ValidState(addressBO.State, result);

        }

        private void ValidateBillingZipCode(IAddressBO addressBO, ResultService result)
        {

            if (addressBO == null)
            {
                return;
            }

            if (STRUtils.IsNullOrEmptyOrWhiteSpace(addressBO.ZipCode))
            {
                result.AppendLine(STRUtils.Format(SR.OrderContactAddressZipCodeMandatory, SREntityName));
                result.StatusCode = 500;
            }
            else
            {
                ValidZipCode(addressBO.ZipCode, result);
            }
        }

        private void ValidateBillingCountryISOCode(IAddressBO addressBO, ResultService result)
        {

            if (addressBO == null)
            {
                return;
            }

            if (STRUtils.IsNullOrEmptyOrWhiteSpace(addressBO.CountryISOCode))
            {
                result.AppendLine(STRUtils.Format(SR.OrderContactAddressCountryISOCodeMandatory, SREntityName));
                result.StatusCode = 500;
            }
            else
            {
                ValidCountryISOCode(addressBO.CountryISOCode, result);
            }
        }

        /// <summary>
        /// The only handler that reports a null address. The field handlers stay silent on null, so
        /// the same problem is not reported several times.
        /// </summary>
        private void ValidateAddressBOInstance(IAddressBO addressBO, ResultService result)
        {

            if (addressBO == null)
            {
                result.AppendLine(STRUtils.Format(SR.OrderContactAddressMandatory, SREntityName));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// srName is kept for message text. The handlers are added in a fixed order, with the
        /// instance check first and the country code last.
        /// </summary>
        public AddressBOValidator(string srName)
        {
            this.srName = srName;
            handlers = new EntityValidateHandlers<IAddressBO>();
            handlers.Add(new ValidateHandler<IAddressBO, ResultService>(ValidateAddressBOInstance));
            handlers.Add(new ValidateHandler<IAddressBO, ResultService>(ValidateBillingAddressFloor));
            handlers.Add(new ValidateHandler<IAddressBO, ResultService>(ValidateBillingAddressBuilding));
            handlers.Add(new ValidateHandler<IAddressBO, ResultService>(ValidateBillingAddressStreet));
            handlers.Add(new ValidateHandler<IAddressBO, ResultService>(ValidateBillingAddressOtherInfo));
            handlers.Add(new ValidateHandler<IAddressBO, ResultService>(ValidateBillingCity));
            handlers.Add(new ValidateHandler<IAddressBO, ResultService>(ValidateBillingState));
            handlers.Add(new ValidateHandler<IAddressBO, ResultService>(ValidateBillingZipCode));
            handlers.Add(new ValidateHandler<IAddressBO, ResultService>(ValidateBillingCountryISOCode));
        }
    }
}
