/*
 * Per-order summary, serialized under the XML element OrderSummary, that extends IOrderIdEntity
 * with the date, amounts, payment status and billing name. IOrderEntity builds on it, and
 * IOrderSummaryListEntity lists it.
 */
using System ;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity ;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderSummaryEntity

    [XmlRoot(ElementName="OrderSummary")]
    public interface IOrderSummaryEntity : IOrderIdEntity
    {
        DateTime? Date { get; set; }
        double? NetAmountDue { get; set; }
        int? PaymentStatusCode { get; set; }
        string BillingFirstName { get; set; }
        string BillingLastName { get; set; }
        bool? FollowUp { get; set; }
        double? SubTotalNetVATExcluded { get; set; }
        double? SubTotalVAT { get; set; }

        #region ++ SHIPPING Only (New) ++
        /// <summary>
        /// The shipping price here is tax-excluded, with its VAT amount held separately.
        /// </summary>
        double? ShippingPriceTaxExcl { get; set; }
        double? ShippingVATAmount { get; set; }
        byte? SourceTypeID { get; set; }
        int? ProgressStateID { get; set; }
        int? CampaignTrackingID { get; set; }
        #endregion

        bool? Shipped { get; set; }
    }

    #endregion 
}
