/*
 * Validates order entities with a static list of five handlers that init builds once and
 * ValidateHandlers returns. The checks cover the payment status code, length limits on the
 * transport name, tracking number and tracking URL, and the shared ValnetiaId check. Length
 * failures set StatusCode 500, while an unknown payment status sets IsError instead.
 */
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;

namespace Ox.CommonApplicationServices
{
	internal sealed class OrderValidator : AbstractServiceValidatorBase<Ox.CommonApplicationServices.Contracts.IOrderEntity>
	{
		/// <summary>
		/// Maximum lengths in characters for the order's text fields.
		/// </summary>
		private const int cst_OrderNameLength = 100;
		private const int cst_OrderTransportName = 30;
		private const int cst_OrderTrackingNumber = 16;
		private const int cst_OrderTrackingUrl = 200;
		private static EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IOrderEntity> init()
		{
            return new EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IOrderEntity> { 
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderEntity, ResultService>(ValidatePaymentStatus),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderEntity, ResultService>(ValidateTransportName), 
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderEntity, ResultService>(ValidateTrackingNumber),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderEntity, ResultService>(ValidateTrackingUrl),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId)
            };
        }

		/// <summary>
		/// A null or empty name passes; a 31-character name exceeds the limit of 30 and fails.
		/// </summary>
		private static void ValidateTransportName(Ox.CommonApplicationServices.Contracts.IOrderEntity Order, ResultService result)
		{
			if (!STRUtils.IsNullOrEmpty(Order.TransportName) && Order.TransportName.Length > cst_OrderTransportName)
			{
				result.AppendLine(STRUtils.Format(SR.TransportNameTooLong, Order.TransportName, cst_OrderTransportName));
				result.StatusCode = 500;// InternalError
			}

		}

		/// <summary>
		/// Limit is 16 characters; a null or empty value skips the check.
		/// </summary>
		private static void ValidateTrackingNumber(Ox.CommonApplicationServices.Contracts.IOrderEntity Order, ResultService result)
		{
			if (!STRUtils.IsNullOrEmpty(Order.TrackingNumber) && Order.TrackingNumber.Length > cst_OrderTrackingNumber)
			{
				result.AppendLine(STRUtils.Format(SR.TrackingNumberTooLong, Order.TrackingNumber, cst_OrderTrackingNumber));
				result.StatusCode = 500;// InternalError
			}
		}

		/// <summary>
		/// Limit is 200 characters; a null or empty URL skips the check.
		/// </summary>
		private static void ValidateTrackingUrl(Ox.CommonApplicationServices.Contracts.IOrderEntity Order, ResultService result)
		{
			if (!STRUtils.IsNullOrEmpty(Order.TrackingUrl) && Order.TrackingUrl.Length > cst_OrderTrackingUrl)
			{
				result.AppendLine(STRUtils.Format(SR.TrackingUrlTooLong, Order.TrackingUrl, cst_OrderTrackingUrl));
				result.StatusCode = 500;// InternalError
			}
		}

		/// <summary>
		/// A null code passes, and only 0, 14, 20, 30 and 40 are accepted. For example, a code of
		/// 15 reaches the default branch and marks the result with IsError.
		/// </summary>
		private static void ValidatePaymentStatus(Ox.CommonApplicationServices.Contracts.IOrderEntity Order, ResultService result)
		{
			if(Order.PaymentStatusCode != null)
			{
				switch(Order.PaymentStatusCode)
				{
					case 0:
						break;
					case 14:
						break;
					case 20:
						break;
					case 30:
						break;
					case 40:
						break;
					default:
						result.AppendLine(STRUtils.Format(SR.InvalidPaymentStatusID));
						result.IsError = true;
						break;
				}
			}
		}
		protected override EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IOrderEntity> ValidateHandlers
		{
			get { return handlers; }
		}

		/// <summary>
		/// Built once when the type is initialised and shared by every instance.
		/// </summary>
		static EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IOrderEntity> handlers = init();
	}

}
