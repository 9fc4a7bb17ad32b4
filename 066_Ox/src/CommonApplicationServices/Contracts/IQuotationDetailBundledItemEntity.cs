/*
 * Describes one item bundled inside a quotation line: its id, SKU, name, images, up to three
 * option name/value pairs, quantity, gross price and Offered flag. Instances are read through
 * IQuotationDetailEntity.QuotationDetailBundledItems.
 */
using System;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    [XmlRoot("QuotationDetailBundledItem")]
    public interface IQuotationDetailBundledItemEntity : IValnetiaEntity, IDisposable
    {
        string ItemMainImageUrl { get; set; }
        string ItemName { get; set; }
        /// <summary>
        /// Every value-type field is Nullable, so an item can leave its id, quantity, price or
        /// Offered flag unset as null.
        /// </summary>
        Nullable<int> ItemOxID { get; set; }
        string ItemSKU { get; set; }
        string ItemThumbnailImageUrl { get; set; }
        Nullable<bool> Offered { get; set; }
        string Option1Name { get; set; }
        string Option1Value { get; set; }
        string Option2Name { get; set; }
        string Option2Value { get; set; }
        string Option3Name { get; set; }
        string Option3Value { get; set; }
        Nullable<int> Quantity { get; set; }
        Nullable<double> GrossPrice { get; set; }


    }
}
