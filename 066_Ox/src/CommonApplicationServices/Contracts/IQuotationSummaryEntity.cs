/*
 * Summary view of a quotation that adds billing name, date, follow-up flag and the main totals to
 * the quotation id. IQuotationEntity extends it, and IQuotationSummaryListEntity holds it.
 */
using System;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    [XmlRoot("QuotationSummary")]
    public interface IQuotationSummaryEntity : IQuotationIdEntity
    {
        string BillingFirstName { get; set; }
        string BillingLastName { get; set; }
        Nullable<DateTime> Date { get; set; }
        Nullable<bool> FollowUp { get; set; }
        Nullable<double> NetAmountDue { get; set; }
        Nullable<double> ShippingPriceTaxExcl { get; set; }
        Nullable<double> ShippingVATAmount { get; set; }
        Nullable<double> SubTotalNetVATExcluded { get; set; }
        Nullable<double> SubTotalVAT { get; set; }        
    }
}
