/*
 * Validates the search criteria of an order list header. A static handler collection, built once
 * by init, is handed through ValidateHandlers to the base validator, which runs the date,
 * payment-status and order-status checks against the same ResultService. Each check appends a
 * localized message and sets IsError when it fails. The date check stops at its first failure, so
 * at most one date message is added per call, while the two status checks can each add their own.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Class OrderListValidator.
    /// </summary>
    internal sealed class OrderListValidator : AbstractServiceValidatorBase<IOrderListHeaderEntity>
    {

        /// <summary>
        /// listValidator.
        /// </summary>
        /// <pdm.target update=""/>
        static EntityValidateHandlers<IOrderListHeaderEntity> handlers = init();

        /// <summary>
        /// init.
        /// </summary>
        /// <returns>The validation handlers.</returns>
        static EntityValidateHandlers<IOrderListHeaderEntity> init()
        {
            // Handlers are listed with dates first, then payment status, then order status. The
            // collection is created once in a static field and shared by every instance of this
            // validator.
            return new EntityValidateHandlers<IOrderListHeaderEntity>()
            {
                new ValidateHandler<IOrderListHeaderEntity, ResultService>(ValidateDates),
                new ValidateHandler<IOrderListHeaderEntity, ResultService>(ValidatePaymentStatus),
                new ValidateHandler<IOrderListHeaderEntity, ResultService>(ValidateOrderStatus)
            };
        }

        /// <summary>
        /// A null PaymentStatusCode is accepted, so the criterion is optional; any other value
        /// passes only if, after the cast, it equals one of the five listed PaymentStatus members.
        /// </summary>
        private static void ValidatePaymentStatus(IOrderListHeaderEntity OrderList, ResultService result)
        {
            if (OrderList.PaymentStatusCode != null)
            {
                // The cast does not check that the number is a defined enum member; an undefined
                // code matches no case and falls to the default error branch.
                switch ((Ox.CommonApplicationServices.Contracts.ConstOrderPaymentStatus.PaymentStatus)OrderList.PaymentStatusCode)
                {
                    case ConstOrderPaymentStatus.PaymentStatus.NotPaidY:
                    case ConstOrderPaymentStatus.PaymentStatus.PaidAndEscrowedZ:
                    case ConstOrderPaymentStatus.PaymentStatus.PaidAndNotEscrowedA:
                    case ConstOrderPaymentStatus.PaymentStatus.PaidPreAuthorizedD:
                    case ConstOrderPaymentStatus.PaymentStatus.UnmanagedPaymentIdQ:
                        break;
                    default:
                        {
                            result.AppendLine(STRUtils.Format(SR.InvalidPaymentStatusID));
                            result.IsError = true;
                        }
                        break;
                }
            }


        }

        /// <summary>
        /// A null OrderStatus is accepted; otherwise its integer value must lie in the inclusive
        /// range from ValidatedOrder to CancelledOrder.
        /// </summary>
        private static void ValidateOrderStatus(IOrderListHeaderEntity OrderList, ResultService result)
        {
            if (OrderList.OrderStatus != null)
            {
                // The comparison is on integer values, so every OrderStatus member numbered
                // between the two bounds is accepted, not only the bounds themselves; the check
                // relies on the enum's numbering placing the accepted states between those two
                // members.
                if ((int)OrderList.OrderStatus < (int)ConstOrderState.OrderStatus.ValidatedOrder
                    || (int)OrderList.OrderStatus > (int)ConstOrderState.OrderStatus.CancelledOrder)
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidOrderStatus));
                    result.IsError = true;
                }
            }
        }


        /// <summary>
        /// Checks four date ranges in turn (order, logistic, payment status, then invoice) and
        /// returns at the first failure. For the first three, each bound that is set must not be
        /// earlier than the fixed minimum date, both bounds must be given together, and the end
        /// must not fall before the start; invoice dates are checked only for pairing and order.
        /// </summary>
        private static void ValidateDates(IOrderListHeaderEntity OrderList, ResultService result)
        {
            // Earliest date accepted for the order, logistic and payment-status bounds; it is also
            // put into messages with ToShortDateString, so its display follows the current
            // culture.
            DateTime minimaLimitInDate = new DateTime(2010, 01, 15);
            if (OrderList.OrderDateStart.HasValue)
            {
                // Uses the CompareDate mode against the minimum, and a negative result rejects the
                // start. For example, a start of 2010-01-10 against 2010-01-15 fails with
                // StartDateMinimum, and nothing later is checked.
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, OrderList.OrderDateStart.Value, minimaLimitInDate) < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.StartDateMinimum, minimaLimitInDate.ToShortDateString()));
                    result.IsError = true;
                    return;
                }
            }
            if (OrderList.OrderDateEnd.HasValue)
            {
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, OrderList.OrderDateEnd.Value, minimaLimitInDate) < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.EndDateMinimum, minimaLimitInDate.ToShortDateString()));
                    result.IsError = true;
                    return;
                }
            }
            // Once both bounds have passed the minimum check, a range given by only one bound is
            // rejected; for example, a start of 2011-03-01 with no end yields EndOrderDateIsNull.
            if (OrderList.OrderDateStart.HasValue && !OrderList.OrderDateEnd.HasValue)
            {
                result.AppendLine(STRUtils.Format(SR.EndOrderDateIsNull, minimaLimitInDate.ToShortDateString()));
                result.IsError = true;
                return;
            }
            if (!OrderList.OrderDateStart.HasValue && OrderList.OrderDateEnd.HasValue)
            {
                result.AppendLine(STRUtils.Format(SR.StartOrderDateIsNull, minimaLimitInDate.ToShortDateString()));
                result.IsError = true;
                return;
            }
            if (OrderList.OrderDateStart.HasValue && OrderList.OrderDateEnd.HasValue)
            {
                // The end is the first argument, so a negative result under the CompareDateTimeP
                // mode means the end falls before the start; for example, start 2011-03-05 and end
                // 2011-03-01 yields StartDateGreaterThanEndDate, while a result of zero passes.
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDateTimeP, OrderList.OrderDateEnd.Value, OrderList.OrderDateStart.Value) < 0)
                {
                    result.AppendLine(SR.StartDateGreaterThanEndDate);
                    result.IsError = true;
                    return;
                }
            }



            // Logistic dates repeat the order-date sequence with their own messages and are
            // reached only if the order dates passed.
            if (OrderList.LogisticDateStart.HasValue)
            {
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, OrderList.LogisticDateStart.Value, minimaLimitInDate) < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.StartLogisticDateMinimum, minimaLimitInDate.ToShortDateString()));
                    result.IsError = true;
                    return;
                }
            }
            if (OrderList.LogisticDateEnd.HasValue)
            {
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, OrderList.LogisticDateEnd.Value, minimaLimitInDate) < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.EndLogisticDateMinimum, minimaLimitInDate.ToShortDateString()));
                    result.IsError = true;
                    return;
                }
            }
            if (OrderList.LogisticDateStart.HasValue && !OrderList.LogisticDateEnd.HasValue)
            {
                result.AppendLine(STRUtils.Format(SR.EndLogisticDateIsNull, minimaLimitInDate.ToShortDateString()));
                result.IsError = true;
                return;
            }
            if (!OrderList.LogisticDateStart.HasValue && OrderList.LogisticDateEnd.HasValue)
            {
                result.AppendLine(STRUtils.Format(SR.StartLogisticDateIsNull, minimaLimitInDate.ToShortDateString()));
                result.IsError = true;
                return;
            }
            if (OrderList.LogisticDateStart.HasValue && OrderList.LogisticDateEnd.HasValue)
            {
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDateTimeP, OrderList.LogisticDateEnd.Value, OrderList.LogisticDateStart.Value) < 0)
                {
                    result.AppendLine(SR.StartLogisticDateGreaterThanEndLogisticDate);
                    result.IsError = true;
                    return;
                }
            }



            // Payment-status dates follow the same sequence and are reached only when both the
            // order and logistic dates passed.
            if (OrderList.PaymentStatusDateStart.HasValue)
            {
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, OrderList.PaymentStatusDateStart.Value, minimaLimitInDate) < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.StartPaymentStatusDateMinimum, minimaLimitInDate.ToShortDateString()));
                    result.IsError = true;
                    return;
                }
            }
            if (OrderList.PaymentStatusDateEnd.HasValue)
            {
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, OrderList.PaymentStatusDateEnd.Value, minimaLimitInDate) < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.EndPaymentStatusDateMinimum, minimaLimitInDate.ToShortDateString()));
                    result.IsError = true;
                    return;
                }
            }
            if (OrderList.PaymentStatusDateStart.HasValue && !OrderList.PaymentStatusDateEnd.HasValue)
            {
                result.AppendLine(STRUtils.Format(SR.EndPaymentStatusDateIsNull, minimaLimitInDate.ToShortDateString()));
                result.IsError = true;
                return;
            }
            if (!OrderList.PaymentStatusDateStart.HasValue && OrderList.PaymentStatusDateEnd.HasValue)
            {
                result.AppendLine(STRUtils.Format(SR.StartPaymentStatusDateIsNull, minimaLimitInDate.ToShortDateString()));
                result.IsError = true;
                return;
            }
            if (OrderList.PaymentStatusDateStart.HasValue && OrderList.PaymentStatusDateEnd.HasValue)
            {
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDateTimeP, OrderList.PaymentStatusDateEnd.Value, OrderList.PaymentStatusDateStart.Value) < 0)
                {
                    result.AppendLine(SR.StartPaymentStatusDateGreaterThanEndPaymentStatusDate);
                    result.IsError = true;
                    return;
                }
            }

            //invoice date end has no value

            if (OrderList.InvoiceDateStart.HasValue && !OrderList.InvoiceDateEnd.HasValue)
            {
                // Invoice dates get no minimum-date check; pairing is tested first, so a lone
                // invoice bound fails here before any ordering comparison.
                result.AppendLine(STRUtils.Format(SR.EndInvoiceDateIsNull, minimaLimitInDate.ToShortDateString()));
                result.IsError = true;
                return;
            }
            if (!OrderList.InvoiceDateStart.HasValue && OrderList.InvoiceDateEnd.HasValue)
            {
                result.AppendLine(STRUtils.Format(SR.StartInvoiceDateDateIsNull, minimaLimitInDate.ToShortDateString()));
                result.IsError = true;
                return;
            }
            if (OrderList.InvoiceDateStart.HasValue && OrderList.InvoiceDateEnd.HasValue)
            {
                // As the last check in the method, this branch needs no return; the method ends
                // after setting the error either way.
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDateTimeP, OrderList.InvoiceDateEnd.Value, OrderList.InvoiceDateStart.Value) < 0)
                {
                    result.AppendLine(SR.StartInvoiceDateGreaterThanEndInvoiceDate);
                    result.IsError = true;

                }
            }

        }


        /// <summary>
        /// Gets the handlers.
        /// </summary>
        /// <value>The handlers.</value>
        /// <pdm.target update="Object"/>
        protected override EntityValidateHandlers<IOrderListHeaderEntity> ValidateHandlers
        {
            get { return handlers; }
        }
    }
}
