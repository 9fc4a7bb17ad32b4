// Written from the callers in this part (the original file is missing): the payment status and
// order status codes that the order list filter accepts.
namespace Ox.CommonApplicationServices.Contracts
{
    public static class ConstOrderPaymentStatus
    {
        /// <summary>
        /// The payment status codes of an order: the five codes the order validator accepts
        /// (0, 14, 20, 30 and 40).
        /// </summary>
        public enum PaymentStatus
        {
            NotPaidY = 0,
            PaidAndEscrowedZ = 14,
            PaidAndNotEscrowedA = 20,
            PaidPreAuthorizedD = 30,
            UnmanagedPaymentIdQ = 40,
        }
    }

    public static class ConstOrderState
    {
        /// <summary>The order states a list can be filtered on, from the first to the last.</summary>
        public enum OrderStatus
        {
            ValidatedOrder = 1,
            CancelledOrder = 2,
        }
    }
}
