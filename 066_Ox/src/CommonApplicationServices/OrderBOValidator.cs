/*
 * Checks an incoming order before it is accepted: the billing and shipping contacts, order-level
 * text fields, status code, item list, discounts, tax, shipping price and currency. Each check is
 * a static method that receives the order and a shared ResultService, appends a message and marks
 * the result as failed either by setting StatusCode to 500 or by setting IsError. init() gathers
 * these methods into one static handler list, and ValidateHandlers hands that list to the base
 * class. ValidFirstName and ValidTitle take a bare string instead of an order and are not in the
 * list.
 */
using System;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.Sys.JalsaLio.Helpers;

namespace Ox.CommonApplicationServices
{
    internal sealed class OrderBOValidator : AbstractServiceValidatorBase<IOrderBO>
    {
        #region const

        /// <summary>
        /// Maximum lengths in characters. Every check here refuses only strings longer than its
        /// limit, so a 50-character email passes and a 51-character one fails.
        /// </summary>
        const int cst_EmailLength = 50;

        const int cst_FirstNameLength = 30;
        const int cst_LastNameLength = 50;
        const int cst_VATNumberLength = 16;
        const int cst_CompanyLength = 50;
        const int cst_AddressLine = 38;
        const int cst_CountryISOCode = 2;
        const int cst_Phone = 30;
        const int cst_Title = 30;
        const int cst_FiscalCode = 30;
        const int cst_ZipCode = 20;
        const int cst_State = 30;

        const int cst_Language = 30;        

        const int cst_ShippingMethodName = 100;
        const int cst_PaymentMethodName = 100;
        const int cst_ShippingInfo = 250;
        const int cst_SpecialInstructions = 4096;
        const int cst_SourceOrderId = 32;

        const int cst_ItemCode = 20;
        const int cst_ItemName = 100;

        #endregion

        #region validator classes

        /// <summary>
        /// Static instances created once and reused for every order; they differ only in the name
        /// and the boolean passed to the constructor.
        /// </summary>
        static ContactBOValidator billingContact = new ContactBOValidator("OrderBillingContact", true);
        static ContactBOValidator shippingContact = new ContactBOValidator("OrderShippingContact", false);

        #endregion

        #region validator handlers

        /// <summary>
        /// Built once, when the type is first initialized, and shared by every instance, since the
        /// handlers are static methods and keep no state of their own.
        /// </summary>
        static EntityValidateHandlers<IOrderBO> handlers = init();

        #endregion

        /// <summary>
        /// Supplies the handler list to AbstractServiceValidatorBase instead of building a new one
        /// for each validation.
        /// </summary>
        protected override EntityValidateHandlers<IOrderBO> ValidateHandlers
        {
            get { return handlers; }
        }

        //validate content of billing contact
        static void ValidateBillingContact(IOrderBO order, ResultService result)
        {
            // The nested contact validator gets null as its first argument and its own result
            // object; the using block disposes that result once its state has been copied.
            using (IResult validateResult = billingContact.Validate(null, order.BillingContact))
            {
                // Copies the nested result into the order's result only on failure, so a valid
                // contact leaves the order result untouched.
                if (!validateResult.IsOk) result.SetResult(validateResult);
            }
        }

        //validate content of shipping contact
        static void ValidateShippingContact(IOrderBO order, ResultService result)
        {
            using (IResult validateResult = shippingContact.Validate(null, order.ShippingContact))
            {
                if (!validateResult.IsOk) result.SetResult(validateResult);
            }
        }

        #region validate content of order

        //validate order Status code
        static void ValidateOrderStatusCode(IOrderBO order, ResultService result)
        {
            // A missing status code is accepted; when one is given, only PaymentConfirmed,
            // ContactingPaymentProcessor and PaymentInProgress pass, compared by their integer
            // values.
            if (order.OrderStatusCode.HasValue &&
                ((int)order.OrderStatusCode != (int)OrderStatusType.PaymentConfirmed) &&
                ((int)order.OrderStatusCode != (int)OrderStatusType.ContactingPaymentProcessor) &&
                ((int)order.OrderStatusCode != (int)OrderStatusType.PaymentInProgress))
            {
                // The message lists each allowed status by name and by number so the caller can
                // see which codes are valid.
                result.AppendLine(
                    STRUtils.Format(SR.OrderStatusCodeInvalid,
                        OrderStatusType.PaymentConfirmed, (int)OrderStatusType.PaymentConfirmed,
                        OrderStatusType.ContactingPaymentProcessor, (int)OrderStatusType.ContactingPaymentProcessor,
                        OrderStatusType.PaymentInProgress, (int)OrderStatusType.PaymentInProgress));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// Initialize all validation handlers
        /// </summary>
        /// <returns></returns>
        static EntityValidateHandlers<IOrderBO> init()
        {
            // The list holds every order check; none returns a value, so each failure is recorded
            // only in the shared ResultService.
            return new EntityValidateHandlers<IOrderBO>
            {
                new ValidateHandler<IOrderBO,ResultService>(ValidateBillingContact),
                new ValidateHandler<IOrderBO,ResultService>(ValidateShippingContact),
                new ValidateHandler<IOrderBO,ResultService>(ValidateLanguage),
                new ValidateHandler<IOrderBO,ResultService>(ValidateEmail),
                new ValidateHandler<IOrderBO,ResultService>(ValidateVATNumber),
                new ValidateHandler<IOrderBO,ResultService>(ValidateFiscalCode),                           
                new ValidateHandler<IOrderBO,ResultService>(ValidateOrderStatusCode),                                  
                new ValidateHandler<IOrderBO,ResultService>(ValidateBillingCellPhone),
                new ValidateHandler<IOrderBO,ResultService>(ValidateBillingFax),
                new ValidateHandler<IOrderBO,ResultService>(ValidatePaymentMethodName),
                new ValidateHandler<IOrderBO,ResultService>(ValidateShippingMethodName),
                new ValidateHandler<IOrderBO,ResultService>(ValidateShippingInfos),
                new ValidateHandler<IOrderBO,ResultService>(ValidateSpecdialInstructions),
                new ValidateHandler<IOrderBO,ResultService>(ValidateSourceOrderId),
                new ValidateHandler<IOrderBO,ResultService>(ValidateOrderItemsCount),
                new ValidateHandler<IOrderBO,ResultService>(ValidateOrderItems),  
                new ValidateHandler<IOrderBO,ResultService>(ValidateGlobalDiscounts), 
                new ValidateHandler<IOrderBO,ResultService>(ValidateTaxRate),
                new ValidateHandler<IOrderBO,ResultService>(ValidateShippingPrice),
                new ValidateHandler<IOrderBO,ResultService>(ValidateCurrencyISOCode),              
            };
        }

        //validate currency iso code
        static void ValidateCurrencyISOCode(IOrderBO order, ResultService result)
        {
            // An empty string counts as missing, so the currency code is the one order-level code
            // that is mandatory here.
            if (STRUtils.IsNullOrEmpty(order.CurrencyISOCode))
            {
                result.AppendLine(SR.CurrencyISOCodeMandatory);
                result.StatusCode = 500;
            }
        }

        //validate order item
        static void ValidateOrderItemsCount(IOrderBO order, ResultService result)
        {
            // The accepted range is 1 to 50 items; for example, 51 items produce OrderItemsLimit
            // and 0 items produce OrderItemMandatory, both flagged through IsError rather than
            // StatusCode.
            if (order.OrderItemBOArray.Length == 0)
            {
                result.AppendLine(SR.OrderItemMandatory);
                result.IsError = true;
            }
            else if (order.OrderItemBOArray.Length > 50)
            {
                result.AppendLine(SR.OrderItemsLimit);
                result.IsError = true;
            }
        }

        static void ValidateOrderItems(IOrderBO order, ResultService result)
        {
            // Checks run item by item in a fixed order, and every failure except a bad product
            // language returns from the whole method, so only the first problem found is reported
            // and later items are not checked.
            foreach (IOrderItemBO orderItem in order.OrderItemBOArray)
            {
                // A code or name made only of whitespace is refused here, before the length checks
                // run.
                if (STRUtils.IsNullOrEmptyOrWhiteSpace(orderItem.Code) || STRUtils.IsNullOrEmptyOrWhiteSpace(orderItem.Name))
                {
                    result.AppendLine(SR.ItemCodeAndItemNameMandatory);
                    result.StatusCode = 500;
                    return;
                }

                if (!STRUtils.IsNullOrEmpty(orderItem.Code) && orderItem.Code.Length > cst_ItemCode)
                {
                    result.AppendLine(STRUtils.Format(SR.ItemCodeTooLong, orderItem.Code, cst_ItemCode));
                    result.StatusCode = 500;
                    return;
                }

                if (!STRUtils.IsNullOrEmpty(orderItem.Name) && orderItem.Name.Length > cst_ItemName)
                {
                    result.AppendLine(STRUtils.Format(SR.ItemNameTooLong, orderItem.Name, cst_ItemName));
                    result.StatusCode = 500;
                    return;
                }

                // Quantities from 1 to 99999 inclusive pass; 0, negatives and 100000 fail.
                if (orderItem.Quantity <= 0 || orderItem.Quantity > 99999)
                {
                    result.AppendLine(STRUtils.Format(SR.ItemInvalidQuantity, orderItem.Code, 1, 99999));
                    result.StatusCode = 500;
                    return;
                }

                // Both ends are inclusive, so a rate of 0 or 100 passes.
                if (orderItem.DiscountRate < 0 || orderItem.DiscountRate > 100)
                {
                    result.AppendLine(STRUtils.Format(SR.DiscountRateValueInvalid, orderItem.Code, 0, 100));
                    result.StatusCode = 500;
                    return;
                }

                // Only an explicit true selects the VAT-excluded price; a null or false flag falls
                // through to checking the VAT-included price instead.
                if (order.ComputeOrderInVATExcludedMode != null && order.ComputeOrderInVATExcludedMode == true)    //VATExcluded prices must be > 0 in VATExcluded Mode
                {
                    // Null and zero are both treated as a missing price.
                    if (orderItem.UnitPriceVATExcluded == null || orderItem.UnitPriceVATExcluded == 0)
                    {
                        result.AppendLine(STRUtils.Format(SR.UnitPriceVATExcludedMandatory, orderItem.Code));
                        result.StatusCode = 500;
                        return;
                    }

                    // The nullable price is cast to double for the range test, so a price passes
                    // when it is non-zero, not negative and at most 999999.
                    if ((double)orderItem.UnitPriceVATExcluded < 0 || (double)orderItem.UnitPriceVATExcluded > 999999)
                    {
                        result.AppendLine(STRUtils.Format(SR.InvalidUnitPrice, orderItem.Code, 1, 999999));
                        result.StatusCode = 500;
                        return;
                    }
                }
                else
                {
                    if (orderItem.UnitPriceVATIncluded == null || orderItem.UnitPriceVATIncluded == 0)
                    {
                        result.AppendLine(STRUtils.Format(SR.UnitPriceVATIncludedMandatory, orderItem.Code));
                        result.StatusCode = 500;
                        return;
                    }

                    if ((double)orderItem.UnitPriceVATIncluded < 0 || (double)orderItem.UnitPriceVATIncluded > 999999)
                    {
                        result.AppendLine(STRUtils.Format(SR.InvalidUnitPrice, orderItem.Code, 1, 999999));
                        result.StatusCode = 500;
                        return;
                    }
                }

                // The eco-tax is optional; a null value skips the check, and any given value must
                // lie between 0 and 999999.
                if (orderItem.EcoTaxValueTaxIncluded != null && ((double)orderItem.EcoTaxValueTaxIncluded < 0 || (double)orderItem.EcoTaxValueTaxIncluded > 999999))
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidEcoTax, orderItem.Code, 1, 999999));
                    result.StatusCode = 500;
                    return;
                }

                // Only negative rates are refused; there is no upper limit here.
                if (orderItem.TaxRate < 0)
                {
                    result.AppendLine(SR.TaxRateInvalid);
                    result.StatusCode = 500;
                    return;
                }

                // An empty product language skips the lookup; otherwise the lookup itself is the
                // check, and its result is discarded.
                if (!STRUtils.IsNullOrEmpty(orderItem.ProductLanguageISOCode))
                {
                    try
                    {
                        CultureInfoHelper.GetValnetiaCultureInfo(orderItem.ProductLanguageISOCode);
                    }
                    catch (Exception e)
                    {
                        // This failure does not return, so after a bad language the loop continues
                        // with the next item and can add more messages.
                        result.AppendLine(e.InnerException.Message);
                        result.StatusCode = 500;
                    }
                }
            }
        }

        static void ValidateGlobalDiscounts(IOrderBO order, ResultService result)
        {
            // Same inclusive 0 to 100 range as the item discount rate.
            if (order.GlobalDiscountRate < 0 || order.GlobalDiscountRate > 100)
            {
                result.AppendLine(STRUtils.Format(SR.GlobalDiscountRateValueInvalid, 0, 100));
                result.StatusCode = 500;
                return;
            }
        }

        static void ValidateTaxRate(IOrderBO order, ResultService result)
        {
            // Checks the shipping tax rate; item tax rates are checked inside ValidateOrderItems.
            if (order.ShippingTaxRate < 0)
            {
                result.AppendLine(SR.TaxRateInvalid);
                result.StatusCode = 500;
                return;
            }
        }

        static void ValidateShippingPrice(IOrderBO order, ResultService result)
        {
            // Each of the two shipping prices is optional and checked only when present; either
            // one being negative gives a single ShippingPriceInvalid message.
            if ((order.ShippingPriceVATExcluded != null && (double)order.ShippingPriceVATExcluded < 0)
                || (order.ShippingPriceVATIncluded != null && (double)order.ShippingPriceVATIncluded < 0))
            {
                result.AppendLine(SR.ShippingPriceInvalid);
                result.StatusCode = 500;
                return;
            }
        }

        //validate language
        static void ValidateLanguage(IOrderBO order, ResultService result)
        {
            // A missing, empty or whitespace-only language is accepted without any check.
            if (!STRUtils.IsNullOrEmpty(order.LanguageISOCode) &&
                !STRUtils.IsNullOrWhiteSpace(order.LanguageISOCode))
            {
                // The length check returns early, so an over-long code is never passed to the
                // culture lookup.
                if (order.LanguageISOCode.Length > cst_Language)
                {
                    result.AppendLine(STRUtils.Format(SR.LanguageTooLong, order.LanguageISOCode, cst_Language));
                    result.StatusCode = 500;
                    return;
                }

                try
                {
                    // Resolving the culture is the validity test; a code that cannot be resolved
                    // throws and the exception is turned into a message.
                    CultureInfoHelper.GetValnetiaCultureInfo(order.LanguageISOCode);
                }
                catch (Exception e)
                {
                    result.AppendLine(e.InnerException.Message);
                    result.StatusCode = 500;
                }
            }
        }


        //validate email of user from contact
        static void ValidateEmail(IOrderBO order, ResultService result)
        {
            // The email is mandatory, and its absence is flagged through IsError instead of
            // StatusCode.
            if (STRUtils.IsNullOrEmpty(order.Email) || STRUtils.IsNullOrWhiteSpace(order.Email))
            {
                result.AppendLine(STRUtils.Format(SR.EmailMandatory));
                result.IsError = true;
                return;
            }
            else
            {
                // The length and format checks are independent, so an address that is both too
                // long and malformed adds two messages.
                if (order.Email.Length > cst_EmailLength)
                {
                    result.AppendLine(STRUtils.Format(SR.UserEmailTooLong, order.Email, cst_EmailLength));
                    result.StatusCode = 500;
                }

                // The format check is given the same 50-character limit as the length check.
                if (!RegexUtils.IsValidEMailAddress(order.Email, cst_EmailLength))
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidEmail, order.Email));
                    result.StatusCode = 500;
                }
            }
        }
        
        //validate first name
        internal static void ValidFirstName(string firstName, ResultService result)
        {
            // Takes a bare string, so it can be applied to any first-name field; an empty name
            // passes.
            if (!STRUtils.IsNullOrEmpty(firstName) && firstName.Length > cst_FirstNameLength)
            {
                result.AppendLine(STRUtils.Format(SR.FirstNameTooLong, firstName, cst_FirstNameLength));
                result.StatusCode = 500;
            }
        }        

        //validate vat number
        static void ValidateVATNumber(IOrderBO order, ResultService result)
        {
            // The VAT number is optional; only its length is checked, with a limit of 16
            // characters.
            if (!STRUtils.IsNullOrEmpty(order.VATNumber) &&
                order.VATNumber.Length > cst_VATNumberLength)
            {
                result.AppendLine(STRUtils.Format(SR.UserVATNumberTooLong, order.VATNumber, cst_VATNumberLength));
                result.StatusCode = 500;
            }
        }

        //validate nomadic phone
        static void ValidateBillingCellPhone(IOrderBO order, ResultService result)
        {
            // The phone rules live in ContactBOValidator.ValidPhone, so the order's cell phone
            // gets the same checks as contact phone numbers.
            ContactBOValidator.ValidPhone(order.CellPhone, result);
        }

        //validate billing fax
        static void ValidateBillingFax(IOrderBO order, ResultService result)
        {
            // The fax number is checked with the same phone rules as the cell phone.
            ContactBOValidator.ValidPhone(order.Fax, result);
        }

        //Validate Fiscal Code
        static void ValidateFiscalCode(IOrderBO order, ResultService result)
        {
            // Optional; only values longer than 30 characters fail.
            if (!STRUtils.IsNullOrEmpty(order.FiscalCode) &&
                order.FiscalCode.Length > cst_FiscalCode)
            {
                result.AppendLine(STRUtils.Format(SR.FiscalCodeTooLong, order.FiscalCode, cst_FiscalCode));
                result.StatusCode = 500;
            }
        }

        //Validate billing contact title
        internal static void ValidTitle(string title, ResultService result)
        {
            // Takes a bare string; an empty title passes, and longer than 30 characters fails.
            if (!STRUtils.IsNullOrEmpty(title) && title.Length > cst_Title)
            {
                result.AppendLine(STRUtils.Format(SR.ContactTitleTooLong, title, cst_Title));
                result.StatusCode = 500;
            }
        }

        //Validate payment method Name
        static void ValidatePaymentMethodName(IOrderBO order, ResultService result)
        {
            // Optional; names of up to 100 characters pass.
            if (!STRUtils.IsNullOrEmpty(order.PaymentMethodName) && order.PaymentMethodName.Length > cst_PaymentMethodName)
            {
                result.AppendLine(STRUtils.Format(SR.PaymentMethodNameTooLong, order.PaymentMethodName, cst_PaymentMethodName));
                result.StatusCode = 500;
            }
        }

        //Validate shipping method name
        static void ValidateShippingMethodName(IOrderBO order, ResultService result)
        {
            // Optional; names of up to 100 characters pass.
            if (!STRUtils.IsNullOrEmpty(order.ShippingMethodName) && order.ShippingMethodName.Length > cst_ShippingMethodName)
            {
                result.AppendLine(STRUtils.Format(SR.ShippingMethodNameTooLong, order.ShippingMethodName, cst_ShippingMethodName));
                result.StatusCode = 500;
            }
        }

        //Validate shipping info
        static void ValidateShippingInfos(IOrderBO order, ResultService result)
        {
            // Optional; shipping information of up to 250 characters passes.
            if (!STRUtils.IsNullOrEmpty(order.ShippingInfo) && order.ShippingInfo.Length > cst_ShippingInfo)
            {
                result.AppendLine(STRUtils.Format(SR.ShippingInfoTooLong, order.ShippingInfo, cst_ShippingInfo));
                result.StatusCode = 500;
            }
        }

        //Validate specdial instructions
        static void ValidateSpecdialInstructions(IOrderBO order, ResultService result)
        {
            // Optional; instructions of up to 4096 characters pass.
            if (!STRUtils.IsNullOrEmpty(order.SpecialInstructions) && order.SpecialInstructions.Length > cst_SpecialInstructions)
            {
                result.AppendLine(STRUtils.Format(SR.SpecialInstructionsInfoTooLong, order.SpecialInstructions, cst_SpecialInstructions));
                result.StatusCode = 500;
            }
        }

        //Validate source order id
        static void ValidateSourceOrderId(IOrderBO order, ResultService result)
        {
            // Optional; ids of up to 32 characters pass.
            if (!STRUtils.IsNullOrEmpty(order.SourceOrderId) && order.SourceOrderId.Length > cst_SourceOrderId)
            {
                result.AppendLine(STRUtils.Format(SR.SourceOrderIdTooLong, order.SourceOrderId, cst_SourceOrderId));
                result.StatusCode = 500;
            }
        }

        #endregion
    }
}
