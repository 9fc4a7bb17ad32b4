/*
 * Checks a sales rep entity field by field, with each handler writing into a shared ResultService
 * rather than throwing. init builds the handler list once into the static handlers field, and the
 * ValidateHandlers override returns that list to the base class. On failure a handler appends a
 * localized message and sets StatusCode to 500. No handler resets the status, so one failing check
 * leaves the result marked 500.
 */
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;


namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Validation des entitees businesses SalesRep
    /// </summary>
    internal sealed class SalesRepValidator : AbstractServiceValidatorBase<ISalesRepEntity>
    {
        #region Private Static Methods

        /// <summary>
        /// The order of the Add calls is the order of the list: names, email, password and code,
        /// then the inherited Valnetia id check.
        /// </summary>
        private static EntityValidateHandlers<ISalesRepEntity> init()
        {
            EntityValidateHandlers<ISalesRepEntity> hl = new EntityValidateHandlers<ISalesRepEntity>();
            hl.Add(ValidateFirstName);
            hl.Add(ValidateLastName);
            hl.Add(ValidateEmail);
            hl.Add(ValidatePassword);
            hl.Add(ValidateSalesRepCode);
            hl.Add(ValnetiaEntityValidator.ValidateValnetiaId<ISalesRepEntity>);

            return hl;
        }

        #endregion

        #region Constants

        /// <summary>
        /// Limits count the raw string's characters with no trimming, so leading or trailing spaces
        /// count toward them.
        /// </summary>
        private const int cst_SalesRepFirstNameLength = 30;
        private const int cst_SalesRepLastNameLength = 50;
        public const int cst_SalesRepEmailLength = 50;
        private const int cst_SalesRepPasswordLengthMax = 20;
        private const int cst_SalesRepPasswordLengthMin = 4;
        private const int cst_SalesRepSalesRepCode = 10;


        #endregion

        #region Private Static Methods

        private static void ValidateFirstName(ISalesRepEntity salesRep, ResultService result)
        {
            // A missing name returns early, so the length check below never runs on a null value.
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(salesRep.FirstName))
            {
                result.AppendLine(SR.SalesRepFirstNameMandatory);

                result.StatusCode = 500;
                return;
            }
            // Example: a 31-character first name exceeds 30 and adds the too-long message, which
            // shows the name and the limit.
            if (salesRep.FirstName.Length > cst_SalesRepFirstNameLength)
            {
                result.AppendLine(
                    STRUtils.Format(SR.SalesRepFirstNameTooLong, salesRep.FirstName, cst_SalesRepFirstNameLength));

                result.StatusCode = 500;
            }
        }


        private static void ValidateLastName(ISalesRepEntity salesRep, ResultService result)
        {
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(salesRep.LastName))
            {
                result.AppendLine(SR.SalesRepLastNameMandatory);
                result.StatusCode = 500;
                return;
            }
            if (salesRep.LastName.Length > cst_SalesRepLastNameLength)
            {
                result.AppendLine(
                    STRUtils.Format(SR.SalesRepLastNameTooLong, salesRep.LastName, cst_SalesRepLastNameLength));

                result.StatusCode = 500;
            }
        }

        private static void ValidatePassword(ISalesRepEntity salesRep, ResultService result)
        {
            // Password is optional: a null, empty or white-space value passes without any message.
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(salesRep.Password))
            {
                // The bounds are inclusive, so lengths 4 and 20 pass while 3 and 21 fail.
                if (salesRep.Password.Length < cst_SalesRepPasswordLengthMin || salesRep.Password.Length > cst_SalesRepPasswordLengthMax)
                {
                    // The message shows asterisks of the same length in place of the password, so
                    // a 3-character password appears as ***.
                    result.AppendLine(
                        STRUtils.Format(SR.SalesRepPasswordLength, new string('*', salesRep.Password.Length), cst_SalesRepPasswordLengthMin, cst_SalesRepPasswordLengthMax));

                    result.StatusCode = 500;
                }
            }
        }

        private static void ValidateEmail(ISalesRepEntity salesRep, ResultService result)
        {
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(salesRep.Email))
            {
                result.AppendLine(STRUtils.Format(SR.SalesRepEmailMandatory));
                result.StatusCode = 500;
                return;
            }
            // There is no return after the length failure, so a too-long address also goes through
            // the format check and can add a second message.
            if (salesRep.Email.Length > cst_SalesRepEmailLength)
            {
                result.AppendLine(STRUtils.Format(SR.SalesRepEmailTooLong, salesRep.Email, cst_SalesRepEmailLength));

                result.StatusCode = 500;
            }
            // RegexUtils.IsValidEMailAddress also receives the 50-character limit.
            if (!RegexUtils.IsValidEMailAddress(salesRep.Email, cst_SalesRepEmailLength))
            {
                result.AppendLine(STRUtils.Format(SR.InvalidEmail, salesRep.Email));
                result.StatusCode = 500;
            }
        }

        private static void ValidateSalesRepCode(ISalesRepEntity salesRep, ResultService result)
        {
            if (STRUtils.IsNullOrEmptyOrWhiteSpace(salesRep.Code))
            {
                result.AppendLine(STRUtils.Format(SR.SalesRepCodeMandatory));

                result.StatusCode = 500;
                return;
            }
            // Example: an 11-character code exceeds the limit of 10.
            if (salesRep.Code.Length > cst_SalesRepSalesRepCode)
            {
                result.AppendLine(
                    STRUtils.Format(SR.SalesRepSalesRepCodeTooLong, salesRep.Code, cst_SalesRepSalesRepCode));
                result.StatusCode = 500;
            }
        }
        #endregion

        #region Protected Property

        /// <summary>
        /// Built once when the class is initialized and shared by every validator instance.
        /// </summary>
        private static EntityValidateHandlers<ISalesRepEntity> handlers = init();

        protected override EntityValidateHandlers<ISalesRepEntity> ValidateHandlers
        {
            get { return SalesRepValidator.handlers; }
        }

        #endregion

    }
}
