/*
 * Input model for creating an order through OrderAdd. It holds header data such as billing and
 * shipping contacts, payment and shipping methods, discount, currency and totals, plus the line
 * items collected with AddOrderItem.
 */
using System ;
using Ox.Framework.Sys.Interfaces;
using Ox.Sys.JalsaLio.Entity ;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderBO

    public interface IOrderBO : IEntity 
    {
        IContactBO BillingContact { get; set; }
        IContactBO ShippingContact { get; set; }
        string CellPhone { get; set; }
        DateTime Date { get; set; }
        bool? AddEcoTaxToPrice { get; set; }
        string Email { get; set; }
        string Fax { get; set; }
        string FiscalCode { get; set; }
        /// <summary>
        /// GlobalDiscountRate is a rate only, whereas IOrderEntity carries both the rate and the
        /// amount.
        /// </summary>
        double? GlobalDiscountRate { get; set; }
        short? OrderStatusCode { get; set; }
        string PaymentMethodName { get; set; }
        string ShippingInfo { get; set; }
        string ShippingMethodName { get; set; }
        /// <summary>
        /// The shipping price can be given in VAT-included and VAT-excluded forms; nothing in this
        /// interface ties the two together.
        /// </summary>
        double? ShippingPriceVATIncluded { get; set; }
        double? ShippingPriceVATExcluded { get; set; }
        double? ShippingTaxRate { get; set; }
        string SpecialInstructions { get; set; }
        bool? ComputeOrderInVATExcludedMode { get; set; }
        string VATNumber { get; set; }
        string LanguageISOCode { get; set; }
        string SourceOrderId { get; set; }
        byte? SourceTypeId { get; set; }
        string CurrencyISOCode { get; set; }
        double? GrandTotalVATIncluded { get; set; }
        bool? ApplyLoyaltyProgram { get; set; }

        /// <summary>
        /// The array has no setter, so through this interface lines can be added only with
        /// AddOrderItem.
        /// </summary>
        IOrderItemBO[] OrderItemBOArray { get; }
        void AddOrderItem(IOrderItemBO item);
    }

    #endregion 
}
