/*
 * Full order record, serialized under the XML element Order. It extends IOrderSummaryEntity, and
 * through it IOrderIdEntity, with customer, billing and shipping addresses, payment, invoice,
 * logistics and tracking data. OrderGet, OrderGetDetails and OrderGetMoreDetails return it, and
 * OrderUpdateTransportInfo accepts it. Line items and per-rate tax totals are attached as the
 * OrderDetails and OrderTaxDetails arrays.
 */
using System ;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity ;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderEntity

    [XmlRoot(ElementName="Order")]
    public interface IOrderEntity : IOrderSummaryEntity
    {
        string UserEmail { get; set; }
        int? UserOxID { get; set; }
        /// <summary>
        /// Addresses appear both as a single string and split into lines L1 to L4 and into Floor,
        /// Building, Street and OtherInfo parts; billing and shipping use the same layout.
        /// </summary>
        string BillingAddress { get; set; }
        string BillingAddressL1 { get; set; }
        string BillingAddressL2 { get; set; }
        string BillingAddressL3 { get; set; }
        string BillingAddressL4 { get; set; }
        string BillingAddressFloor { get; set; }
        string BillingAddressBuilding { get; set; }
        string BillingAddressStreet { get; set; }
        string BillingAddressOtherInfo { get; set; }
        string BillingCellPhone { get; set; }
        string BillingCity { get; set; }
        string BillingCompany { get; set; }
        string BillingCountryISOCode { get; set; }
        string BillingCountryName { get; set; }
        string BillingFax { get; set; }
        string BillingPhone { get; set; }
        string BillingState { get; set; }
        string BillingZipCode { get; set; }
        string Language { get; set; }
        bool? VATIncluded { get; set; }
        DateTime? PaymentStatusLastModifiedDate { get; set; }
        /// <summary>
        /// SubTotalNet and SubTotalNetDiscounted are separate values; the summary interface adds
        /// SubTotalNetVATExcluded and SubTotalVAT.
        /// </summary>
        double? SubTotalNetDiscounted { get; set; }
        /// <summary>
        /// PaymentMethodName, and below it ShippingInfo, ShippingMethodName, SpecialInstructions
        /// and FiscalCode, share names with IOrderBO properties, although the two interfaces are
        /// unrelated types.
        /// </summary>
        string PaymentMethodName { get; set; }
        int? PMProcessorCode { get; set; }
        string RemoteIPAddr { get; set; }
        string SalesRepCode { get; set; }
        string SalesRepFirstName { get; set; }
        string SalesRepLastName { get; set; }
        string ShippingAddressL1 { get; set; }
        string ShippingAddressL2 { get; set; }
        string ShippingAddressL3 { get; set; }
        string ShippingAddressL4 { get; set; }
        string ShippingAddress { get; set; }
        string ShippingAddressFloor { get; set; }
        string ShippingAddressBuilding { get; set; }
        string ShippingAddressStreet { get; set; }
        string ShippingAddressOtherInfo { get; set; }
        string ShippingCity { get; set; }
        string ShippingCompany { get; set; }
        string ShippingCountryISOCode { get; set; }
        string ShippingCountryName { get; set; }
        string ShippingFirstName { get; set; }
        string ShippingInfo { get; set; }
        string ShippingLastName { get; set; }
        string ShippingMethodName { get; set; }
        int? ShippingID { get; set; }
        string ShippingPhone { get; set; }
        string ShippingState { get; set; }
        string ShippingZipCode { get; set; }
        string SpecialInstructions { get; set; }
        bool? EcoTaxIncluded { get; set; }
        string CompanyVATNumber { get; set; }
        DateTime? LogisticsServiceProviderAccess { get; set; }
        string LogisticsServiceProviderInstructions { get; set; }
        double? SubTotalNet { get; set; }


        #region ++ SHIPPING Only New ++

        /// <summary>
        /// The global discount appears here as both a rate and an amount, and the shipping price
        /// here is tax-included, whereas IOrderSummaryEntity holds the tax-excluded price and its
        /// VAT.
        /// </summary>
        double? GlobalDiscountRate { get; set; }
        double? GlobalDiscountAmount { get; set; }
        double? ShippingTaxRate { get; set; }
        double? ShippingPriceTaxIncl { get; set; }
        double? EcoTaxAmountTaxIncl { get; set; }
        int? TotalWeight { get; set; }
        string CartCoupon { get; set; }
        string InvoiceFileName { get; set; }
        string InvoiceURL { get; set; }
        string InvoiceID { get; set; }
        byte? InvoiceStep { get; set; }
        string CurrencyCode { get; set; }
        DateTime? InvoiceDate { get; set; }
        string InternalNote { get; set; }
        short? ShippingProcessorCode { get; set; }
        string ShippingParam1 { get; set; }
        string ShippingParam2 { get; set; }
        string ShippingTitle { get; set; }
        string BillingTitle { get; set; }
        string FiscalCode { get; set; }
        string TrackingNumber { get; set; }

        /// <summary>
        /// Both arrays are getter-only, so callers can read or set their elements but cannot swap
        /// the arrays through this interface.
        /// </summary>
        IOrderTaxDetailEntity[] OrderTaxDetails { get; }
        IOrderDetailEntity[] OrderDetails { get; }

        #endregion ++ SHIPPING Only New ++

        /// <summary>
        /// Note the casing: the name is SourceOrderID here but SourceOrderId on IOrderBO.
        /// </summary>
        string SourceOrderID { get; set; }
        string PointOfSales { get; set; }
        DateTime? DateOfDelivery { get; set; }
        DateTime? DateOfPicking { get; set; }
        string CustomData { get; set; }

        /// <summary>
        /// TransportName and TrackingUrl complement the TrackingNumber above.
        /// </summary>
        string TransportName { get; set; }
        string TrackingUrl { get; set; }
    }

    #endregion 
}
