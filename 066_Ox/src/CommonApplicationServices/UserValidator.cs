/*
 * Checks a user entity field by field before it is accepted. A static table of handlers, built
 * once by init, lists the per-field checks. Each check reads the entity and, on failure, appends a
 * localized message to the shared ResultService and flags that result as failed. No check stops
 * the others, so one entity can collect several messages in a single pass. Most checks cap string
 * lengths with the constants below; others bound numbers and dates, test the email format and try
 * to resolve the language code, while ValidatePriceIndex corrects the entity in place instead of
 * reporting.
 */
using System;

using Ox.CommonApplicationServices.Ressources;
using Ox.CommonApplicationServices.Contracts;

using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Helpers;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Hands its handler table to the base class through the overridden ValidateHandlers property.
    /// Every check is a static method and the table is a static field, so the class keeps no
    /// per-instance state and all instances share one table.
    /// </summary>
    internal sealed class UserValidator : AbstractServiceValidatorBase<IUserEntity>
    {
        //tableau des validations pour les Users
        private static EntityValidateHandlers<IUserEntity> handlers = init();
        /// <summary>
        /// Static field initializers run in textual order, so handlers is built by init before
        /// _MinDate and _MaxDate are assigned. That is harmless only because init just stores
        /// delegates and reads neither date; both are set before any code outside the class can
        /// reach a handler.
        /// </summary>
        protected override EntityValidateHandlers<IUserEntity> ValidateHandlers { get { return handlers; } }

        #region constantes

        //longueur des champs users
        static DateTime _MinDate = new DateTime(1901, 1, 1); //longueur min valeur champ date
        /// <summary>
        /// These two bounds are used only by ValidateBirthDate; the custom date check in
        /// ValidateCustomFields builds its own, earlier floor inline and has no ceiling at all.
        /// </summary>
        static DateTime _MaxDate = new DateTime(2100, 12, 31); //longueur max valeur champ date
        /// <summary>
        /// Each length cap is compared with a strict greater-than on string Length, so a value
        /// exactly at the cap passes: a 30-character first name is accepted, 31 is rejected. The
        /// public caps are still reachable only inside this assembly, because the class itself is
        /// internal.
        /// </summary>
        public const int cst_UserFirstNameLength = 30; //longueur max valeur champ UserFirstName
        private const int cst_UserLastNameLength = 50; //longueur max valeur champ UserLastName
        public const int cst_UserEmailLength = 50; //longueur max valeur champ UserEmail
        private const int cst_UserPasswordLength = 20; //longueur max valeur champ UserPassword
        private const int cst_UserCompanyLength = 50; //longueur max valeur champ UserCompany
        private const int cst_UserVATNumberLength = 16; //longueur max valeur champ UserVATNumber
        private const int cst_UserDiscountGridCode = 6; //longueur max valeur champ UserDiscountGridCode
        private const int cst_UserBillingAddressL1 = 60; //longueur max valeur champ UserBillingAddressL1
        private const int cst_UserBillingAddressL2 = 60; //longueur max valeur champ UserBillingAddressL2
        private const int cst_UserBillingAddressL3 = 60; //longueur max valeur champ UserBillingAddressL3
        private const int cst_UserBillingAddressL4 = 60; //longueur max valeur champ UserBillingAddressL4
        /// <summary>
        /// The single-field address cap of 255 is checked separately from the four line caps of 60.
        /// No check relates the two forms, so an entity may fill both, and four full lines total
        /// 240 characters.
        /// </summary>
        private const int cst_UserBillingAddress = 255; //longueur max valeur champ UserBillingAddress
        private const int cst_UserBillingCity = 50; //longueur max valeur champ UserBillingCity
        private const int cst_UserBillingState = 30; //longueur max valeur champ UserBillingState
        private const int cst_UserBillingZipCode = 20; //longueur max valeur champ UserBillingZipCode
        private const int cst_UserBillingPhone = 30; //longueur max valeur champ UserBillingPhone
        private const int cst_UserBillingCellPhone = 30; //longueur max valeur champ UserBillingCellPhone
        private const int cst_UserBillingFax = 30; //longueur max valeur champ UserBillingFax
        /// <summary>
        /// Country codes are limited by length alone; any 2-character value passes, whatever its
        /// letters or case.
        /// </summary>
        private const int cst_UserBillingCountryISOCode = 2; //longueur max valeur champ UserBillingCountryISOCode
        public const int cst_UserShippingFirstName = 30; //longueur max valeur champ UserShippingFirstName
        public const int cst_UserShippingLastName = 50; //longueur max valeur champ UserShippingLastName
        public const int cst_UserShippingCompany = 50; //longueur max valeur champ UserShippingCompany
        public const int cst_UserShippingPhone = 30; //longueur max valeur champ UserShippingPhone
        public const int cst_UserShippingAddressL1 = 60; //longueur max valeur champ UserShippingAddressL1
        public const int cst_UserShippingAddressL2 = 60; //longueur max valeur champ UserShippingAddressL2
        public const int cst_UserShippingAddressL3 = 60; //longueur max valeur champ UserShippingAddressL3
        public const int cst_UserShippingAddressL4 = 60; //longueur max valeur champ UserShippingAddressL4
        public const int cst_UserShippingAddress = 255; //longueur max valeur champ UserShippingAddress
        public const int cst_UserShippingCity = 50; //longueur max valeur champ UserShippingCity
        public const int cst_UserShippingState = 30; //longueur max valeur champ UserShippingState
        public const int cst_UserShippingZipCode = 20; //longueur max valeur champ UserShippingZipCode
        public const int cst_UserShippingCountryISOCode = 2; //longueur max valeur champ UserShippingCountryISOCode
        private const int cst_UserSalesRepCode = 10; //longueur max valeur champ UserSalesRepCode
        /// <summary>
        /// The fiscal code and both title fields have no trailing note. cst_UserTitle is shared by
        /// the billing and shipping titles in ValidateTitle.
        /// </summary>
        private const int cst_UserFiscalCode = 30;
        public const int cst_UserTitle = 30;

        // Categorie.
        private const int cst_CategoryNameLength = 100;

        //RewardPoints
        private const Int32 cst_RewardPointsMax = 999999999;

        /// <summary>
        /// Comments may hold up to 4096 characters. The limit is applied by ValidateComments, which
        /// is internal and so can also be called by other code in the assembly.
        /// </summary>
        private const int cst_Comments = 4096;

        /// <summary>
        /// Applied to each of the four short custom text slots separately; cst_CustomFieldBlock
        /// caps the single internal text field at twenty times this length.
        /// </summary>
        private const int cst_CustomFieldText = 100;
        private const int cst_CustomFieldBlock = 2000;

        // Customer Family
        private const int cst_CustomerFamily = 100;

        #endregion

        /// <summary>
        /// Builds the table once. Each entry wraps one static check taking the entity and the
        /// shared result. A private check that is not listed here is never run by this class, so a
        /// new field check must be added both as a method with this signature and as an entry
        /// below.
        /// </summary>
        private static EntityValidateHandlers<IUserEntity> init()
        {
            // A collection initializer, so each new ValidateHandler goes through the table's Add
            // in turn. ValidateCustomFieldText and ValidateCategory are not listed because they
            // take a single value; they are reached through ValidateCustomFields and
            // ValidateCategoriesName. The last entry is a check defined in the
            // ValnetiaEntityValidator helper rather than in this class.
            return new EntityValidateHandlers<IUserEntity>
                       {
                           new ValidateHandler<IUserEntity, ResultService>(ValidateFirstName),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateLastName),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateEmail),
                           new ValidateHandler<IUserEntity, ResultService>(ValidatePassword),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateCompany),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateVATNumber),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateDiscountGridCode),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingAddress),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingAddressL1),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingAddressL2),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingAddressL3),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingAddressL4),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingCity),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingState),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingZipCode),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingPhone),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingCellPhone),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingFax),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateBillingCountryISOCode),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingFirstName),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingLastName),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingCompany),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingPhone),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingAddress),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingAddressL1),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingAddressL2),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingAddressL3),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingAddressL4),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingCity),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingState),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingZipCode),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateShippingCountryISOCode),
                           new ValidateHandler<IUserEntity, ResultService>(ValidatePriceIndex),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateSalesRepCode),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateDiscount),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateLanguage),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateFiscalCode),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateTitle),

                           new ValidateHandler<IUserEntity, ResultService>(ValidateBirthDate),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateCategoriesName),

                           new ValidateHandler<IUserEntity, ResultService>(ValidateRewardPoints),
                           new ValidateHandler<IUserEntity, ResultService>(ValidateComments),

                           new ValidateHandler<IUserEntity, ResultService>(ValidateCustomFields),

                           new ValidateHandler<IUserEntity, ResultService>(ValidateCustomerFamily),

                           new ValidateHandler<IUserEntity, ResultService>(Ox.Sys.JalsaLio.Entity.Helpers.ValnetiaEntityValidator.ValidateValnetiaId)
                       };
        }

        #region Static Methods

        // Custom Fields

        private static void ValidateCustomFieldText(byte index, String customField, ResultService result)
        {
            // Null and empty texts are skipped; otherwise the length is compared with 100, so 101
            // characters fail. The index argument only labels the message, which lets one helper
            // serve all four slots.
            if ((!STRUtils.IsNullOrEmpty(customField))
                && (customField.Length > cst_CustomFieldText))
            {
                // The message carries the slot number, the full rejected text and the limit, in
                // that order of arguments.
                result.AppendLine(STRUtils.Format(SR.CustomFieldTextTooLong, index, customField, cst_CustomFieldText));
                // Failure is signalled by status code 500 on the shared result. Every check here
                // except the birth-date check does the same, and a second failure simply assigns
                // the same value again.
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        // Customer Family.
        private static void ValidateCustomerFamily(IUserEntity user, ResultService result)
        {
            // Same skip-empty, cap-at-length pattern with a limit of 100. This check calls
            // String.IsNullOrEmpty and String.Format directly, while the others go through
            // STRUtils.
            if ((!String.IsNullOrEmpty(user.CustomerFamily))
               && (user.CustomerFamily.Length > cst_CustomerFamily))
            {
                result.AppendLine(String.Format(SR.CustomerFamilyTooLong, user.CustomerFamily, cst_CustomerFamily));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        // Custom fields.
        private static void ValidateCustomFields(IUserEntity user, ResultService result)
        {
            // Text.
            ValidateCustomFieldText(1, user.CustomFieldText1, result);
            // The four text slots are checked one after another with no early exit, so if slots 2
            // and 4 are both too long, two messages are appended, labelled 2 and 4.
            ValidateCustomFieldText(2, user.CustomFieldText2, result);
            ValidateCustomFieldText(3, user.CustomFieldText3, result);
            ValidateCustomFieldText(4, user.CustomFieldText4, result);

            // Date.
            DateTime minDate = new DateTime(1800, 1, 1);
            // CustomFieldDate is nullable, and a null date is skipped. The floor is the inline
            // minDate, a century earlier than _MinDate, so a custom date in the 1850s passes while
            // the same value as a birth date would fail. No upper bound applies here.
            if ((user.CustomFieldDate != null)
                && (user.CustomFieldDate < minDate))
            {
                // Only the rejected date is passed to the message; the floor itself is not.
                result.AppendLine(STRUtils.Format(SR.CustomFieldDateInvalidData, user.CustomFieldDate));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }

            // Block.
            if ((!STRUtils.IsNullOrEmpty(user.CustomFieldTextInternal))
                && (user.CustomFieldTextInternal.Length > cst_CustomFieldBlock))
            {
                // The message includes the whole rejected block text, which can be over 2000
                // characters long.
                result.AppendLine(STRUtils.Format(SR.CustomFieldBlockTooLong, user.CustomFieldTextInternal, cst_CustomFieldBlock));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        // Reward points.
        private static void ValidateRewardPoints(IUserEntity user, ResultService result)
        {
            // Two separate bounds apply. For example, -5 takes this branch, 1,000,000,000 takes
            // the next one, and both 0 and 999,999,999 pass.
            if (user.RewardPoints < 0)
            {
                result.AppendLine(STRUtils.Format(SR.InvalidRewardPoints, user.RewardPoints));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
            else if (user.RewardPoints > cst_RewardPointsMax)
            {
                // Uses the same message key as the negative case but passes the maximum as an
                // extra argument, so the text can show the limit; the negative branch passes only
                // the value.
                result.AppendLine(STRUtils.Format(SR.InvalidRewardPoints, user.RewardPoints, cst_RewardPointsMax));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        // Validate categories name.
        private static void ValidateCategoriesName(IUserEntity user, ResultService result)
        {
            // Each of the four category slots is optional, and a null slot is skipped. A slot that
            // is present sends its Name to ValidateCategory, which in turn skips a null or empty
            // name. Slots report independently, so two long names produce two messages.
            if (user.Category1 != null)
            {
                ValidateCategory(user.Category1.Name, result);
            }
            if (user.Category2 != null)
            {
                ValidateCategory(user.Category2.Name, result);
            }
            if (user.Category3 != null)
            {
                ValidateCategory(user.Category3.Name, result);
            }
            if (user.Category4 != null)
            {
                ValidateCategory(user.Category4.Name, result);
            }
        }

        // Validate comments.
        internal static void ValidateComments(IUserEntity user, ResultService result)
        {
            // Null or empty comments pass; 4097 characters or more fail. The message repeats the
            // full comment text.
            if (!STRUtils.IsNullOrEmpty(user.Comments) && user.Comments.Length > cst_Comments)
            {
                result.AppendLine(STRUtils.Format(SR.UserCommentsLong, user.Comments, cst_Comments));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        // Validate a category.
        internal static void ValidateCategory(string categoryName, ResultService result)
        {
            // Shared by all four category slots and visible across the assembly. A name of 100
            // characters passes and one of 101 fails.
            if (!STRUtils.IsNullOrEmpty(categoryName) && categoryName.Length > cst_CategoryNameLength)
            {
                result.AppendLine(STRUtils.Format(SR.CategoryNameTooLong, categoryName, cst_CategoryNameLength));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation Culture
        private static void ValidateLanguage(IUserEntity User, ResultService result)
        {
            // A null or empty language is accepted without any lookup.
            if (!STRUtils.IsNullOrEmpty(User.UserLanguage))
            {
                try
                {
                    // The returned culture is discarded. The call serves only as a test that the
                    // language code resolves, and any exception counts as rejection.
                    CultureInfoHelper.GetValnetiaCultureInfo(User.UserLanguage);
                }
                catch (Exception e)
                {
                    // The reported text is taken from the caught exception's InnerException, not
                    // from the exception itself.
                    result.AppendLine(e.InnerException.Message);
                    result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
                }
            }
        }

        //Validation Prenom
        static void ValidateFirstName(IUserEntity User, ResultService result)
        {
            // A null first name passes, and so does an empty one, since its length is 0. This
            // pattern, skip null and then a strict greater-than on Length, repeats in most of the
            // string checks below.
            if (User.FirstName != null && User.FirstName.Length > cst_UserFirstNameLength)
            {
                result.AppendLine(STRUtils.Format(SR.UserFirstNameTooLong, User.FirstName, cst_UserFirstNameLength));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation Nom
        static void ValidateLastName(IUserEntity User, ResultService result)
        {
            // Last names are allowed 50 characters, against 30 for first names; the shipping last
            // name cap uses the same 50.
            if (User.LastName != null && User.LastName.Length > cst_UserLastNameLength)
            {
                result.AppendLine(STRUtils.Format(SR.UserLastNameTooLong, User.LastName, cst_UserLastNameLength));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation Password
        static void ValidatePassword(IUserEntity User, ResultService result)
        {
            // A 25-character password produces a message with 25 asterisks and the limit 20, so
            // the message shows the length but not the characters.
            if (User.Password != null && User.Password.Length > cst_UserPasswordLength)
            {
                // The message text shows the rejected password masked.
                result.AppendLine(STRUtils.Format(SR.UserPasswordTooLong, new String('*', User.Password.Length), cst_UserPasswordLength));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation Email
        static void ValidateEmail(IUserEntity User, ResultService result)
        {
            // Email is the only field in this class that must be present: a null or empty value
            // fails at once.
            if (STRUtils.IsNullOrEmpty(User.Email))
            {
                result.AppendLine(STRUtils.Format(SR.UserEmailIsEmpty));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
                // Returning here keeps the length and format checks below from reading Length or
                // the format of a missing email.
                return;
            }

            // A too-long email does not end the method. A 60-character address with OxId 0 can
            // therefore receive both this message and a format message.
            if (User.Email.Length > cst_UserEmailLength)
            {
                result.AppendLine(STRUtils.Format(SR.UserEmailTooLong, User.Email, cst_UserEmailLength));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }

            // The format test runs only when OxId is 0 or null. An entity carrying any other OxId
            // is checked for presence and length only.
            if (User.OxId == 0 || User.OxId == null)
            {
                //Test du format de l'email
                if (!RegexUtils.IsValidEMailAddress(User.Email, cst_UserEmailLength))
                {
                    // The format helper also receives the 50-character limit; the message shows
                    // only the rejected address.
                    result.AppendLine(STRUtils.Format(SR.InvalidEmail, User.Email));
                    result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
                }
            }
        }

        //Validation Company
        static void ValidateCompany(IUserEntity User, ResultService result)
        {
            // Company names up to 50 characters pass. This matches the shipping company cap, so a
            // value copied between the two fields meets both.
            if (User.Company != null && User.Company.Length > cst_UserCompanyLength)
            {
                result.AppendLine(STRUtils.Format(SR.UserCompanyTooLong, User.Company, cst_UserCompanyLength));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation VATNumber
        static void ValidateVATNumber(IUserEntity User, ResultService result)
        {
            // VAT numbers may hold up to 16 characters. No format check is made, so any characters
            // within that length pass.
            if (User.VATNumber != null && User.VATNumber.Length > cst_UserVATNumberLength)
            {
                result.AppendLine(STRUtils.Format(SR.UserVATNumberTooLong, User.VATNumber, cst_UserVATNumberLength));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation DiscountGridCode
        private static void ValidateDiscountGridCode(IUserEntity User, ResultService result)
        {
            // Discount grid codes are capped at 6 characters, the shortest string limit in the
            // class after the 2-character country codes.
            if (User.DiscountGridCode != null && User.DiscountGridCode.Length > cst_UserDiscountGridCode)
            {
                result.AppendLine(STRUtils.Format(SR.UserDiscountGridCodeTooLong, User.DiscountGridCode, cst_UserDiscountGridCode));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation BillingAddress
        private static void ValidateBillingAddress(IUserEntity User, ResultService result)
        {
            // The whole billing address may run to 255 characters, regardless of what lines L1 to
            // L4 hold.
            if (User.BillingAddress != null && User.BillingAddress.Length > cst_UserBillingAddress)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingAddressTooLong, User.BillingAddress, cst_UserBillingAddress));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation BillingAddressL1
        private static void ValidateBillingAddressL1(IUserEntity User, ResultService result)
        {
            // Each billing line is capped at 60 characters on its own; the L2, L3 and L4 checks
            // below follow the same rule with their own message keys.
            if (User.BillingAddressL1 != null && User.BillingAddressL1.Length > cst_UserBillingAddressL1)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingAddressL1TooLong, User.BillingAddressL1, cst_UserBillingAddressL1));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation BillingAddressL2
        private static void ValidateBillingAddressL2(IUserEntity User, ResultService result)
        {
            if (User.BillingAddressL2 != null && User.BillingAddressL2.Length > cst_UserBillingAddressL2)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingAddressL2TooLong, User.BillingAddressL2, cst_UserBillingAddressL2));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation BillingAddressL3
        private static void ValidateBillingAddressL3(IUserEntity User, ResultService result)
        {
            if (User.BillingAddressL3 != null && User.BillingAddressL3.Length > cst_UserBillingAddressL3)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingAddressL3TooLong, User.BillingAddressL3, cst_UserBillingAddressL3));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation BillingAddressL4
        private static void ValidateBillingAddressL4(IUserEntity User, ResultService result)
        {
            if (User.BillingAddressL4 != null && User.BillingAddressL4.Length > cst_UserBillingAddressL4)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingAddressL4TooLong, User.BillingAddressL4, cst_UserBillingAddressL4));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation BillingCity
        private static void ValidateBillingCity(IUserEntity User, ResultService result)
        {
            // Billing city allows 50 characters, the same cap as the shipping city.
            if (User.BillingCity != null && User.BillingCity.Length > cst_UserBillingCity)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingCityTooLong, User.BillingCity, cst_UserBillingCity));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation BillingState
        private static void ValidateBillingState(IUserEntity User, ResultService result)
        {
            // Billing state allows 30 characters; no list of valid states is consulted.
            if (User.BillingState != null && User.BillingState.Length > cst_UserBillingState)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingStateTooLong, User.BillingState, cst_UserBillingState));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation UserBillingZipCode
        private static void ValidateBillingZipCode(IUserEntity User, ResultService result)
        {
            // Zip codes allow 20 characters with no format check, so letters and spaces pass.
            if (User.BillingZipCode != null && User.BillingZipCode.Length > cst_UserBillingZipCode)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingZipCodeTooLong, User.BillingZipCode, cst_UserBillingZipCode));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        /// <summary>
        /// Discount is nullable, and null skips the check. The range is 0 to 100 inclusive, so -1
        /// and 101 fail while 0 and 100 pass.
        /// </summary>
        private static void ValidateDiscount(IUserEntity User, ResultService result)
        {
            if (User.Discount != null && (User.Discount < 0 || User.Discount > 100))
            {
                // The bounds are written as literals both here and in the condition above, so
                // changing the range means editing both places.
                result.AppendLine(STRUtils.Format(SR.UserDiscountInvalid, User.Discount, 0, 100));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation UserBillingPhone
        private static void ValidateBillingPhone(IUserEntity User, ResultService result)
        {
            // Phone numbers are limited by length only; no digit or format check is made.
            if (User.BillingPhone != null && User.BillingPhone.Length > cst_UserBillingPhone)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingPhoneTooLong, User.BillingPhone, cst_UserBillingPhone));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation UserBillingCellPhone
        private static void ValidateBillingCellPhone(IUserEntity User, ResultService result)
        {
            // The cell phone cap matches the phone and fax caps at 30 characters.
            if (User.BillingCellPhone != null && User.BillingCellPhone.Length > cst_UserBillingCellPhone)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingCellPhoneTooLong, User.BillingCellPhone, cst_UserBillingCellPhone));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation UserBillingFax
        private static void ValidateBillingFax(IUserEntity User, ResultService result)
        {
            if (User.BillingFax != null && User.BillingFax.Length > cst_UserBillingFax)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingFaxTooLong, User.BillingFax, cst_UserBillingFax));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation UserBillingCountryISOCode
        private static void ValidateBillingCountryISOCode(IUserEntity User, ResultService result)
        {
            // A 2-character cap only; a 3-character value fails, whatever its letters.
            if (User.BillingCountryISOCode != null && User.BillingCountryISOCode.Length > cst_UserBillingCountryISOCode)
            {
                result.AppendLine(STRUtils.Format(SR.UserBillingCountryISOCodeTooLong, User.BillingCountryISOCode, cst_UserBillingCountryISOCode));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation ShippingFirstName
        static void ValidateShippingFirstName(IUserEntity User, ResultService result)
        {
            // The shipping first name uses the same 30-character cap as the billing first name.
            if (User.ShippingFirstName != null && User.ShippingFirstName.Length > cst_UserShippingFirstName)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingFirstNameTooLong, User.ShippingFirstName, cst_UserShippingFirstName));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation ShippingLastName
        static void ValidateShippingLastName(IUserEntity User, ResultService result)
        {
            if (User.ShippingLastName != null && User.ShippingLastName.Length > cst_UserShippingLastName)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingLastNameTooLong, User.ShippingLastName, cst_UserShippingLastName));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation ShippingCompany
        static void ValidateShippingCompany(IUserEntity User, ResultService result)
        {
            // The shipping company cap of 50 is public, unlike the private billing company cap of
            // the same size.
            if (User.ShippingCompany != null && User.ShippingCompany.Length > cst_UserShippingCompany)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingCompanyTooLong, User.ShippingCompany, cst_UserShippingCompany));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation UserShippingPhone
        private static void ValidateShippingPhone(IUserEntity User, ResultService result)
        {
            // The shipping phone cap is 30 characters; unlike billing, no shipping cell phone or
            // fax is checked here.
            if (User.ShippingPhone != null && User.ShippingPhone.Length > cst_UserShippingPhone)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingPhoneTooLong, User.ShippingPhone, cst_UserShippingPhone));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }


        //Validation ShippingAddress
        private static void ValidateShippingAddress(IUserEntity User, ResultService result)
        {
            // The single shipping address field allows 255 characters, independent of shipping
            // lines L1 to L4.
            if (User.ShippingAddress != null && User.ShippingAddress.Length > cst_UserShippingAddress)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingAddressTooLong, User.ShippingAddress, cst_UserShippingAddress));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation ShippingAddressL1
        private static void ValidateShippingAddressL1(IUserEntity User, ResultService result)
        {
            // Each shipping line is capped at 60 characters on its own, mirroring the billing
            // lines.
            if (User.ShippingAddressL1 != null && User.ShippingAddressL1.Length > cst_UserShippingAddressL1)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingAddressL1TooLong, User.ShippingAddressL1, cst_UserShippingAddressL1));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation ShippingAddressL2
        private static void ValidateShippingAddressL2(IUserEntity User, ResultService result)
        {
            if (User.ShippingAddressL2 != null && User.ShippingAddressL2.Length > cst_UserShippingAddressL2)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingAddressL2TooLong, User.ShippingAddressL2, cst_UserShippingAddressL2));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation ShippingAddressL3
        private static void ValidateShippingAddressL3(IUserEntity User, ResultService result)
        {
            if (User.ShippingAddressL3 != null && User.ShippingAddressL3.Length > cst_UserShippingAddressL3)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingAddressL3TooLong, User.ShippingAddressL3, cst_UserShippingAddressL3));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation ShippingAddressL4
        private static void ValidateShippingAddressL4(IUserEntity User, ResultService result)
        {
            if (User.ShippingAddressL4 != null && User.ShippingAddressL4.Length > cst_UserShippingAddressL4)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingAddressL4TooLong, User.ShippingAddressL4, cst_UserShippingAddressL4));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation ShippingCity
        private static void ValidateShippingCity(IUserEntity User, ResultService result)
        {
            // Shipping city allows 50 characters.
            if (User.ShippingCity != null && User.ShippingCity.Length > cst_UserShippingCity)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingCityTooLong, User.ShippingCity, cst_UserShippingCity));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation ShippingState
        private static void ValidateShippingState(IUserEntity User, ResultService result)
        {
            // Shipping state allows 30 characters.
            if (User.ShippingState != null && User.ShippingState.Length > cst_UserShippingState)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingStateTooLong, User.ShippingState, cst_UserShippingState));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation SalesRepCode
        private static void ValidateSalesRepCode(IUserEntity User, ResultService result)
        {
            // Sales rep codes allow up to 10 characters.
            if (User.SalesRepCode != null && User.SalesRepCode.Length > cst_UserSalesRepCode)
            {
                result.AppendLine(STRUtils.Format(SR.UserSalesRepCodeTooLong, User.SalesRepCode, cst_UserSalesRepCode));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation FiscalCode
        private static void ValidateFiscalCode(IUserEntity User, ResultService result)
        {
            // Fiscal codes allow up to 30 characters, with no format check.
            if (User.FiscalCode != null && User.FiscalCode.Length > cst_UserFiscalCode)
            {
                result.AppendLine(STRUtils.Format(SR.UserFiscalCodeTooLong, User.FiscalCode, cst_UserFiscalCode));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation UserTitle
        private static void ValidateTitle(IUserEntity User, ResultService result)
        {
            // The billing and shipping titles share one cap and one message key. The two checks
            // are independent, so both can report, and the message shows the failing text but not
            // which of the two fields it came from.
            if (User.BillingTitle != null && User.BillingTitle.Length > cst_UserTitle)
            {
                result.AppendLine(STRUtils.Format(SR.UserTitleTooLong, User.BillingTitle, cst_UserTitle));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
            if (User.ShippingTitle != null && User.ShippingTitle.Length > cst_UserTitle)
            {
                result.AppendLine(STRUtils.Format(SR.UserTitleTooLong, User.ShippingTitle, cst_UserTitle));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation BirthDate
        private static void ValidateBirthDate(IUserEntity User, ResultService result)
        {
            // A null BirthDate is skipped.
            if (User.BirthDate != null)
            {
                // Fails when DateUtils.CompareDateTime in CompareDate mode reports the birth date
                // before _MinDate (a negative result) or after _MaxDate (a positive result); a
                // date equal to either bound passes.
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, User.BirthDate.Value, _MinDate) < 0 || DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, User.BirthDate.Value, _MaxDate) > 0)
                {
                    // Both bounds are rendered with ToShortDateString, so their text follows the
                    // current culture's short date format.
                    result.AppendLine(STRUtils.Format(SR.BirthDateMinMax, User.BirthDate, _MinDate.ToShortDateString(), _MaxDate.ToShortDateString()));
                    // Unlike every other check here, this failure sets IsError instead of
                    // StatusCode, so it is flagged through a different property of ResultService
                    // than the others.
                    result.IsError = true;
                    return;
                }
            }
        }


        //Validation ShippingZipCode
        private static void ValidateShippingZipCode(IUserEntity User, ResultService result)
        {
            // Shipping zip codes allow 20 characters, the same as billing.
            if (User.ShippingZipCode != null && User.ShippingZipCode.Length > cst_UserShippingZipCode)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingZipCodeTooLong, User.ShippingZipCode, cst_UserShippingZipCode));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation ShippingCountryISOCode
        private static void ValidateShippingCountryISOCode(IUserEntity User, ResultService result)
        {
            // The shipping country code has the same 2-character length-only cap as billing.
            if (User.ShippingCountryISOCode != null && User.ShippingCountryISOCode.Length > cst_UserShippingCountryISOCode)
            {
                result.AppendLine(STRUtils.Format(SR.UserShippingCountryISOCodeTooLong, User.ShippingCountryISOCode, cst_UserShippingCountryISOCode));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError; 
            }
        }

        //Validation PriceIndex
        private static void ValidatePriceIndex(IUserEntity User, ResultService result)
        {
            // Accepts null, -1, or 0 through 9. Any other value, such as 12 or -3, is overwritten
            // with -1 on the entity itself, with no message and no status change. This check never
            // fails validation, but it can change the entity passed in.
            if (User.PriceIndex != null && !(User.PriceIndex == -1 || (0 <= User.PriceIndex && User.PriceIndex <= 9)))
                User.PriceIndex = -1;
        }

        #endregion
    }
}
