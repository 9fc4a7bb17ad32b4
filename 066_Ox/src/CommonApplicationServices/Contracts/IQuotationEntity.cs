/*
 * Describes a full quotation by extending the summary with billing and shipping addresses, sales
 * rep, currency, discounts, eco tax, shipping method and price, subtotals, user and notes. It also
 * carries the quotation's lines and its tax breakdown. Billing first and last name, date and the
 * main totals come from IQuotationSummaryEntity, so a full quotation exposes every summary field
 * as well. IQuotationFactory.NewQuotationEntity creates it.
 */
using System;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    [XmlRoot("Quotation")]
    public interface IQuotationEntity : IQuotationSummaryEntity
    {
        /// <summary>
        /// The billing address is held both as one BillingAddress string and split into lines L1 to
        /// L4, street, building, floor and other info. The interface does not relate the two forms.
        /// </summary>
        string BillingAddress { get; set; }
        string BillingAddressBuilding { get; set; }
        string BillingAddressFloor { get; set; }
        string BillingAddressL1 { get; set; }
        string BillingAddressL2 { get; set; }
        string BillingAddressL3 { get; set; }
        string BillingAddressL4 { get; set; }
        string BillingAddressOtherInfo { get; set; }
        string BillingAddressStreet { get; set; }
        string BillingCellPhone { get; set; }
        string BillingCity { get; set; }
        string BillingCompany { get; set; }
        string BillingCountryISOCode { get; set; }
        string BillingCountryName { get; set; }
        string BillingFax { get; set; }
        string BillingPhone { get; set; }
        string BillingState { get; set; }
        string BillingTitle { get; set; }
        string BillingZipCode { get; set; }
        string CartCoupon { get; set; }
        string CompanyVATNumber { get; set; }
        string CurrencyCode { get; set; }
        Nullable<double> EcoTaxAmountTaxIncl { get; set; }
        Nullable<bool> EcoTaxIncluded { get; set; }
        string FiscalCode { get; set; }
        Nullable<double> GlobalDiscountAmount { get; set; }
        Nullable<double> GlobalDiscountRate { get; set; }
        string InternalNote { get; set; }
        string Language { get; set; }
        string RemoteIPAddr { get; set; }
        string SalesRepCode { get; set; }
        string SalesRepFirstName { get; set; }
        string SalesRepLastName { get; set; }
        /// <summary>
        /// The shipping address fields mirror the billing set. Shipping first and last name are
        /// declared here, while the billing names come from the summary.
        /// </summary>
        string ShippingAddress { get; set; }
        string ShippingAddressBuilding { get; set; }
        string ShippingAddressFloor { get; set; }
        string ShippingAddressL1 { get; set; }
        string ShippingAddressL2 { get; set; }
        string ShippingAddressL3 { get; set; }
        string ShippingAddressL4 { get; set; }
        string ShippingAddressOtherInfo { get; set; }
        string ShippingAddressStreet { get; set; }
        string ShippingCity { get; set; }
        string ShippingCompany { get; set; }
        string ShippingCountryISOCode { get; set; }
        string ShippingCountryName { get; set; }
        string ShippingFirstName { get; set; }
        Nullable<int> ShippingID { get; set; }
        string ShippingInfo { get; set; }
        string ShippingLastName { get; set; }
        string ShippingMethodName { get; set; }
        string ShippingParam1 { get; set; }
        string ShippingParam2 { get; set; }
        string ShippingPhone { get; set; }
        /// <summary>
        /// The tax-included shipping price is declared here, while the tax-excluded price and
        /// shipping VAT amount are on the summary.
        /// </summary>
        Nullable<double> ShippingPriceTaxIncl { get; set; }
        Nullable<short> ShippingProcessorCode { get; set; }
        string ShippingState { get; set; }
        Nullable<double> ShippingTaxRate { get; set; }
        string ShippingTitle { get; set; }
        string ShippingZipCode { get; set; }
        string SpecialInstructions { get; set; }
        /// <summary>
        /// SubTotalNet and SubTotalNetDiscounted sit here, while SubTotalNetVATExcluded and
        /// SubTotalVAT are on the summary.
        /// </summary>
        Nullable<double> SubTotalNet { get; set; }
        Nullable<double> SubTotalNetDiscounted { get; set; }
        Nullable<int> TotalWeight { get; set; }
        string UserEmail { get; set; }
        Nullable<int> UserOxID { get; set; }
        Nullable<bool> VATIncluded { get; set; }
                
        /// <summary>
        /// Both collections are get-only. Lines and per-rate tax rows are read through these
        /// arrays, and this interface cannot replace them.
        /// </summary>
        IQuotationDetailEntity[] QuotationDetails { get; }
        IQuotationTaxDetailEntity[] QuotationTaxDetails { get; }
    }
}
