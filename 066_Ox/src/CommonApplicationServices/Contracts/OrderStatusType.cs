/*
 * Payment states on spaced values; Canceled is 0, so a default-initialized value reads as
 * Canceled.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	//ENUM = OrderStatusType;
	public enum OrderStatusType : int
	{
        Canceled=0,
        TechnicalError = 10,
        ContactingPaymentProcessor = 14,
        PaymentInProgress= 20 ,
        PaymentRefused = 30 ,
        PaymentConfirmed = 40,
	}
}
