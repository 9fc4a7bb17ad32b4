/*
 * Defines the full product record used by the product services. It builds on IProductIdEntity,
 * which supplies identity and ItemSKU, and is cloneable through ICloneable. Most scalar members
 * are Nullable, so a value can be absent instead of zero or false. Prices, discount rules,
 * strikethrough prices and units for sale each come in ten slots: an unsuffixed one plus suffixes
 * 1 to 9. Categories come in three slots. Related data such as prices, quantities, brand and
 * categories are held as nested entity interfaces, not plain values.
 */
using Ox.Sys.JalsaLio.Entity;
using System;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductEntity
    /// </summary>
    [XmlRoot("Product")]
    public interface IProductEntity : IProductIdEntity, IEntity, ICloneable
    {
        string BigImgFileName { get; set; }
        /// <summary>
        /// DaysToShip and the Dimension and Weight members are nullable ints, so they hold whole
        /// numbers only. This contract does not fix their units.
        /// </summary>
        Nullable<int> DaysToShip { get; set; }
        string Description { get; set; }
        Nullable<int> DimensionHeight { get; set; }
        Nullable<int> DimensionLength { get; set; }
        Nullable<int> DimensionWidth { get; set; }
        Nullable<int> Weight { get; set; }
        Nullable<double> EcotaxTI { get; set; }
        Nullable<double> HandlingSurcharge1ST { get; set; }
        Nullable<double> HandlingSurchargeOthers { get; set; }
        Nullable<double> ShipPrice { get; set; }
        string LongDescription { get; set; }
        string MetaDescription { get; set; }
        string MetaKeywords { get; set; }
        string MetaTitle { get; set; }
        string Name { get; set; }
        /// <summary>
        /// Price with Price1 to Price9 gives ten IPriceVATModeEntity slots. DiscountRuleId,
        /// StrikethroughPrice and UnitsForSale follow the same suffix scheme, so changing the slot
        /// count touches all four groups.
        /// </summary>
        IPriceVATModeEntity Price { get; set; }
        IPriceVATModeEntity Price1 { get; set; }
        IPriceVATModeEntity Price2 { get; set; }
        IPriceVATModeEntity Price3 { get; set; }
        IPriceVATModeEntity Price4 { get; set; }
        IPriceVATModeEntity Price5 { get; set; }
        IPriceVATModeEntity Price6 { get; set; }
        IPriceVATModeEntity Price7 { get; set; }
        IPriceVATModeEntity Price8 { get; set; }
        IPriceVATModeEntity Price9 { get; set; }
        IDiscountRuleIdEntity DiscountRuleId { get; set; }
        IDiscountRuleIdEntity DiscountRuleId1 { get; set; }
        IDiscountRuleIdEntity DiscountRuleId2 { get; set; }
        IDiscountRuleIdEntity DiscountRuleId3 { get; set; }
        IDiscountRuleIdEntity DiscountRuleId4 { get; set; }
        IDiscountRuleIdEntity DiscountRuleId5 { get; set; }
        IDiscountRuleIdEntity DiscountRuleId6 { get; set; }
        IDiscountRuleIdEntity DiscountRuleId7 { get; set; }
        IDiscountRuleIdEntity DiscountRuleId8 { get; set; }
        IDiscountRuleIdEntity DiscountRuleId9 { get; set; }
        /// <summary>
        /// DiscountGridCode is a plain string, separate from the per-slot DiscountRuleId entities
        /// above.
        /// </summary>
        string DiscountGridCode { get; set; }
        ICategoryEntity Category1 { get; set; }
        ICategoryEntity Category2 { get; set; }
        ICategoryEntity Category3 { get; set; }
        IBrandEntity Brand { get; set; }
        Nullable<double> TaxRate { get; set; }
        /// <summary>
        /// Stock quantities are IQuantityEntity values, not a bare int. Each carries a nullable
        /// Append flag beside its nullable Value.
        /// </summary>
        IQuantityEntity QuantityInStock { get; set; }
        IQuantityEntity QuantityReorder { get; set; }
        string SmallImgFileName { get; set; }
        Nullable<bool> ShowIfOutOfStock { get; set; }
        Nullable<bool> SaleIfOutOfStock { get; set; }
        Nullable<bool> ShowDaysToship { get; set; }
        Nullable<bool> ShowInStockNote { get; set; }
        Nullable<bool> ShowStockLevel { get; set; }
        Nullable<int> SaleIfOutOfStockScenario { get; set; }
        Nullable<DateTime> LastUpdateDate { get; set; }
        /// <summary>
        /// Image sizing uses Int16, which caps values at 32767. Zoom position and thumbnail change
        /// mode use Byte, which allows 0 to 255.
        /// </summary>
        Nullable<Int16> AdditionalImagesWidth { get; set; }
        Nullable<Int16> AdditionalImagesHeight { get; set; }
        Nullable<Int16> AdditionalImagesThumbnailWidth { get; set; }
        Nullable<Int16> AdditionalImagesZoomWidth { get; set; }
        Nullable<Byte> AdditionalImagesZoomPosition { get; set; }
        Nullable<Int16> AdditionalImagesZoomHeight { get; set; }
        Nullable<Byte> AdditionalImagesThumbnailChangeMode { get; set; }
        /// <summary>
        /// ImagesList has only a getter, so callers cannot swap the array. They can only read it or
        /// change its elements in place.
        /// </summary>
        IImagesListIdEntity[] ImagesList { get; }
        /// <summary>
        /// The Linked members hold another item's ID, SKU and language, plus a nullable
        /// LinkedUpdating flag.
        /// </summary>
        Nullable<int> LinkedItemID { get; set; }
        string LinkedItemSKU { get; set; }
        string LinkedItemLanguage { get; set; }
        Nullable<bool> LinkedUpdating { get; set; }
        Nullable<bool> OptionIsDefault { get; set; }
        string EANCode { get; set; }
        Nullable<byte> ItemCondition { get; set; }
        Nullable<byte> Guarantee { get; set; }
        Nullable<double> Cost { get; set; }
        Nullable<bool> Visible { get; set; }
        Nullable<int> Position { get; set; }
        string MPN { get; set; }
        IPriceVATModeEntity StrikethroughPrice { get; set; }
        IPriceVATModeEntity StrikethroughPrice1 { get; set; }
        IPriceVATModeEntity StrikethroughPrice2 { get; set; }
        IPriceVATModeEntity StrikethroughPrice3 { get; set; }
        IPriceVATModeEntity StrikethroughPrice4 { get; set; }
        IPriceVATModeEntity StrikethroughPrice5 { get; set; }
        IPriceVATModeEntity StrikethroughPrice6 { get; set; }
        IPriceVATModeEntity StrikethroughPrice7 { get; set; }
        IPriceVATModeEntity StrikethroughPrice8 { get; set; }
        IPriceVATModeEntity StrikethroughPrice9 { get; set; }
        /// <summary>
        /// UnitsForSale and its nine suffixed siblings are Int16, so each slot holds at most 32767.
        /// </summary>
        Nullable<Int16> UnitsForSale { get; set; }
        Nullable<Int16> UnitsForSale1 { get; set; }
        Nullable<Int16> UnitsForSale2 { get; set; }
        Nullable<Int16> UnitsForSale3 { get; set; }
        Nullable<Int16> UnitsForSale4 { get; set; }
        Nullable<Int16> UnitsForSale5 { get; set; }
        Nullable<Int16> UnitsForSale6 { get; set; }
        Nullable<Int16> UnitsForSale7 { get; set; }
        Nullable<Int16> UnitsForSale8 { get; set; }
        Nullable<Int16> UnitsForSale9 { get; set; }
        string CanonicalURLCustomizedContent { get; set; }
        /// <summary>
        /// ReviewRating is a double, while ReviewCount is Int16, which limits the stored count to
        /// 32767.
        /// </summary>
        Nullable<double> ReviewRating { get; set; }
        Nullable<Int16> ReviewCount { get; set; }
        string TaxCountryISOCode { get; set; }
        string FamilyName { get; set; }
        string UrlExternalLink { get; set; }
    }
}
