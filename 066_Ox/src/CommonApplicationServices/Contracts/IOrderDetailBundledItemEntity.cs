/*
 * One item inside a bundled order line, serialized under the XML element OrderDetailBundledItem;
 * an IOrderDetailEntity exposes these through OrderDetailBundleItems.
 */
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity ;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderDetailBundledItemEntity

    [XmlRoot(ElementName="OrderDetailBundledItem")]
    public interface IOrderDetailBundledItemEntity : IValnetiaEntity
    {
        string ItemMainImageUrl { get;set;}
        string ItemName  { get;set;}
        int? ItemOxID  { get;set;}
        string ItemSKU  { get;set;}
        string ItemThumbnailImageUrl  { get;set;}
        bool? Offered  { get;set;}
        /// <summary>
        /// Options come as up to three name/value pairs, matching the Option1 to Option3 fields of
        /// IOrderDetailEntity.
        /// </summary>
        string Option1Name  { get;set;}
        string Option1Value  { get;set;}
        string Option2Name  { get;set;}
        string Option2Value  { get;set;}
        string Option3Name  { get;set;}
        string Option3Value  { get;set;}
        int? Quantity  { get;set;}
        double? GrossPrice { get; set; }
    }

    #endregion 
}
