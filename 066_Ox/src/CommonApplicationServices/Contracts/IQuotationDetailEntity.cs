/*
 * Describes one line of a quotation: the item, its attributes and options, its discount, tax and
 * eco tax, its net and gross amounts, and any items bundled with it. It is the element type of
 * IQuotationEntity.QuotationDetails and is created by IQuotationFactory.NewQuotationDetailEntity.
 */
using System;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    [XmlRoot("QuotationDetail")]
    public interface IQuotationDetailEntity : IValnetiaEntity, IDisposable
    {
        string Attribute1Name { get; set; }
        string Attribute1Value { get; set; }
        string Attribute2Name { get; set; }
        string Attribute2Value { get; set; }
        string AttributeTextName { get; set; }
        string AttributeTextValue { get; set; }
        string DiscountCoupon { get; set; }
        Nullable<double> DiscountRate { get; set; }
        Nullable<double> EcoTaxValueTaxIncl { get; set; }
        Nullable<double> GrossAmount { get; set; }
        /// <summary>
        /// Unit prices (GrossPrice, NetPrice) and line amounts (GrossAmount, NetAmount) are
        /// separate fields, and nothing here computes one from another.
        /// </summary>
        Nullable<double> GrossPrice { get; set; }
        string ItemMainImageUrl { get; set; }
        string ItemName { get; set; }
        Nullable<int> ItemOxID { get; set; }
        string ItemSKU { get; set; }
        string ItemSKUOriginal { get; set; }
        string ItemThumbnailImageUrl { get; set; }
        Nullable<double> NetAmount { get; set; }
        Nullable<double> NetPrice { get; set; }
        string Option1Name { get; set; }
        string Option1Value { get; set; }
        string Option2Name { get; set; }
        string Option2Value { get; set; }
        string Option3Name { get; set; }
        string Option3Value { get; set; }
        Nullable<int> PdtOptID { get; set; }
        Nullable<int> Quantity { get; set; }
        Nullable<double> TaxRate { get; set; }
        Nullable<double> VATAmount { get; set; }

        Nullable<bool> Offered { get; set; }

        /// <summary>
        /// Only a getter is declared, so this interface gives no way to replace the whole array of
        /// bundled items.
        /// </summary>
        IQuotationDetailBundledItemEntity[] QuotationDetailBundledItems { get; }
        
    }
}
