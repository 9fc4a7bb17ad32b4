/*
 * One order line as found in IOrderEntity.OrderDetails, serialized under the XML element
 * OrderDetail. It holds the item identity, quantity, pricing figures, attributes and options, plus
 * any bundled sub-items.
 */
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity ;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderDetailEntity

    [XmlRoot(ElementName="OrderDetail")]
    public interface IOrderDetailEntity : IValnetiaEntity
    {
        int? ItemOxID { get; set; }
        string ItemSKU { get; set; }
        string ItemSKUOriginal { get; set; }
        string ItemName { get; set; }
        int? Quantity { get; set; }
        /// <summary>
        /// Prices and amounts come in gross and net forms, with TaxRate, DiscountRate and VATAmount
        /// alongside; the interface does not enforce how these values relate.
        /// </summary>
        double? GrossPrice { get; set; }
        double? GrossAmount { get; set; }
        double? TaxRate { get; set; }
        double? DiscountRate { get; set; }
        double? NetPrice { get; set; }
        double? NetAmount { get; set; }
        double? VATAmount { get; set; }
        double? EcoTaxValueTaxIncl { get; set; }
        /// <summary>
        /// Attributes are two name/value pairs plus a free-text pair, kept separate from the three
        /// Option pairs below.
        /// </summary>
        string Attribute1Name { get; set; }
        string Attribute1Value { get; set; }
        string Attribute2Name { get; set; }
        string Attribute2Value { get; set; }
        string AttributeTextName { get; set; }
        string AttributeTextValue { get; set; }
        string DiscountCoupon { get; set; }
        int? PdtOptID { get; set; }
        string ItemMainImageUrl { get; set; }
        string ItemThumbnailImageUrl { get; set; }
        string Option1Name { get; set; }
        string Option1Value { get; set; }
        string Option2Name { get; set; }
        string Option2Value { get; set; }
        string Option3Name { get; set; }
        string Option3Value { get; set; }
        bool? Offered { get; set; }

        /// <summary>
        /// Getter only: through this interface the bundled items array can be read but not
        /// replaced.
        /// </summary>
        IOrderDetailBundledItemEntity[] OrderDetailBundleItems { get; }
    }

    #endregion 
}
