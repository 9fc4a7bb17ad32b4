/*
 * Checks a contact and its nested address, gathering every problem in one ResultService. The
 * mandatory flag given to the constructor decides two things: whether a null contact is an error,
 * and whether a phone number is required. Title, first name and last name are required whenever a
 * contact is present; company is only length-checked. The address is handed to an
 * AddressBOValidator built with the same resource key, and that validator's result is passed on
 * only when it is not OK. Every handler after the instance check returns at once on a null
 * contact.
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
    /// Contact Validator
    /// </summary>
    internal sealed class ContactBOValidator : AbstractServiceValidatorBase<IContactBO>
    {
        /// <summary>
        /// Maximum lengths: 50 for company and last name, and 30 for title, first name and phone.
        /// </summary>
        private const int cst_CompanyLength = 50;
        private const int cst_Title = 30;
        private const int cst_FirstNameLength = 30;
        private const int cst_Phone = 30;
        private const int cst_LastNameLength = 50;

        /// <summary>
        /// Validation handlers
        /// </summary>
        private EntityValidateHandlers<IContactBO> handlers;
        /// <summary>
        /// Validation handlers
        /// </summary>
        protected override EntityValidateHandlers<IContactBO> ValidateHandlers { get { return handlers; } }
        private bool mandatory;
        private string srName;
        /// <summary>
        /// Nested validator for the contact's address. It is created once per contact validator and
        /// shares its srName, so the messages name the same entity.
        /// </summary>
        private AddressBOValidator validator;

        /// <summary>
        /// Short reference name for main entity
        /// </summary>
        private string SREntityName
        {
            get { return SR.ResourceManager.GetString(srName); }
        }

        private void ValidateCompany(IContactBO contact, ResultService result)
        {

            if (contact == null)
            {
                return;
            }

            ValidCompany(contact.Company, result);
        }

        private void ValidateTitle(IContactBO contact, ResultService result)
        {

            if (contact == null)
            {
                return;
            }

            if (STRUtils.IsNullOrEmptyOrWhiteSpace(contact.Title))
            {
                result.AppendLine(STRUtils.Format(SR.OrderContactTitleMandatory, SREntityName));
                result.StatusCode = 500;
            }
            else
            {
                ValidTitle(contact.Title, result);
            }
        }

        private void ValidateFirstName(IContactBO contact, ResultService result)
        {

            if (contact == null)
            {
                return;
            }

            if (STRUtils.IsNullOrEmptyOrWhiteSpace(contact.FirstName))
            {
                result.AppendLine(STRUtils.Format(SR.OrderContactFirstNameMandatory, SREntityName));
                result.StatusCode = 500;
            }
            else
            {
                ValidFirstName(contact.FirstName, result);
            }
        }

        private void ValidatePhone(IContactBO contact, ResultService result)
        {

            if (contact == null)
            {
                return;
            }

            // Without the mandatory flag an empty phone passes; with it a blank phone is reported.
            // The length check below runs either way and ignores null or empty values.
            if (mandatory && STRUtils.IsNullOrEmptyOrWhiteSpace(contact.Phone))
            {
                result.AppendLine(STRUtils.Format(SR.OrderContactPhoneMandatory, SREntityName));
                result.StatusCode = 500;
            }

            ValidPhone(contact.Phone, result);
        }

        private void ValidateLastName(IContactBO contact, ResultService result)
        {

            if (contact == null)
            {
                return;
            }

            if (STRUtils.IsNullOrEmptyOrWhiteSpace(contact.LastName))
            {
                result.AppendLine(STRUtils.Format(SR.OrderContactLastNameMandatory, SREntityName));
                result.StatusCode = 500;
            }
            else
            {
                ValidLastName(contact.LastName, result);
            }
        }

        private void ValidateContactBOInstance(IContactBO contact, ResultService result)
        {

            // A null contact is an error only when mandatory is set. Otherwise it passes without a
            // message, since every other handler also returns on null.
            if (contact == null && mandatory)
            {
                result.AppendLine(STRUtils.Format(SR.OrderContactMandatory, SREntityName));
                result.StatusCode = 500;
            }
        }

        private void ValidateAddress(IContactBO contact, ResultService result)
        {

            if (contact == null)
            {
                return;
            }

            // The address validator is called with null as its first argument and with
            // contact.Address, which may itself be null. The returned IResult is disposed when the
            // block ends, so a failing result is handed to result.SetResult before leaving.
            using (IResult validatorResult = validator.Validate(null, contact.Address))
            {
                if (!validatorResult.IsOk)
                {
                    result.SetResult(validatorResult);
                }
            }
        }

        /// <summary>
        /// Null or empty passes. A 51-character last name fails against the limit of 50, appending
        /// the value and the limit and setting StatusCode to 500.
        /// </summary>
        internal static void ValidLastName(string lastName, ResultService result)
        {
            if (!STRUtils.IsNullOrEmpty(lastName) && lastName.Length > cst_LastNameLength)
            {
                result.AppendLine(STRUtils.Format(SR.LastNameTooLong, lastName, cst_LastNameLength));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// The phone is counted as entered, including spaces and separators, so a 31-character
        /// number fails.
        /// </summary>
        internal static void ValidPhone(string phone, ResultService result)
        {
            if (!STRUtils.IsNullOrEmpty(phone) && phone.Length > cst_Phone)
            {
                result.AppendLine(STRUtils.Format(SR.PhoneTooLong, phone, cst_Phone));
                result.StatusCode = 500;
            }
        }

        internal static void ValidCompany(string company, ResultService result)
        {
            if (!STRUtils.IsNullOrEmpty(company) && company.Length > cst_CompanyLength)
            {
                result.AppendLine(STRUtils.Format(SR.CompanyTooLong, company, cst_CompanyLength));
                result.StatusCode = 500;
            }
        }

        internal static void ValidTitle(string title, ResultService result)
        {
            if (!STRUtils.IsNullOrEmpty(title) && title.Length > cst_Title)
            {
                result.AppendLine(STRUtils.Format(SR.ContactTitleTooLong, title, cst_Title));
                result.StatusCode = 500;
            }
        }

        internal static void ValidFirstName(string firstName, ResultService result)
        {
            if (!STRUtils.IsNullOrEmpty(firstName) && firstName.Length > cst_FirstNameLength)
            {
                result.AppendLine(STRUtils.Format(SR.FirstNameTooLong, firstName, cst_FirstNameLength));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// The address validator is built first from the same srName. The handlers are then added
        /// with the instance check first and the address check last.
        /// </summary>
        public ContactBOValidator(string srName, bool mandatory)
        {
            validator = new AddressBOValidator(srName);
            this.mandatory = mandatory;
            this.srName = srName;
            handlers = new EntityValidateHandlers<IContactBO>();
            handlers.Add(new ValidateHandler<IContactBO, ResultService>(ValidateContactBOInstance));
            handlers.Add(new ValidateHandler<IContactBO, ResultService>(ValidateCompany));
            handlers.Add(new ValidateHandler<IContactBO, ResultService>(ValidateTitle));
            handlers.Add(new ValidateHandler<IContactBO, ResultService>(ValidateFirstName));
            handlers.Add(new ValidateHandler<IContactBO, ResultService>(ValidateLastName));
            handlers.Add(new ValidateHandler<IContactBO, ResultService>(ValidatePhone));
            handlers.Add(new ValidateHandler<IContactBO, ResultService>(ValidateAddress));
        }
    }
}
