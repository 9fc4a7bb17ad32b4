/*
 * Extends the ItemSKU identity of IProductIdentifEntity with a product language, three option type
 * and value pairs, a nullable product type, and the parent item's SKU and ID. It carries the
 * XmlRoot name ProductId.
 */
using Ox.Sys.JalsaLio.Entity;
using System;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductIdEntity
    /// </summary>
    [XmlRoot("ProductId")]
    public interface IProductIdEntity : IProductIdentifEntity, IEntity
    {
        string ProductLanguage { get; set; }
        IOptionTypesEntity OptionTypes1 { get; set; }
        IOptionTypesEntity OptionTypes2 { get; set; }
        IOptionTypesEntity OptionTypes3 { get; set; }
        IOptionValuesEntity OptionValues1 { get; set; }
        IOptionValuesEntity OptionValues2 { get; set; }
        IOptionValuesEntity OptionValues3 { get; set; }
        Nullable<int> ProductType { get; set; }
        string ParentItemSKU { get; set; }
        Nullable<int> ParentItemID { get; set; }
    }
}
