/*
 * Holds one catalog product as a serializable bag of nullable values and nested entities (prices,
 * strikethrough prices, stock quantities, three categories, a brand and discount rules) plus a
 * list of image slots. A null or empty value means unset. Merge walks another IProductEntity and
 * copies each value this product has not set. It writes into nested objects in place rather than
 * replacing them, so nested values are filled only where this product already holds the object.
 * The image list is shared state: it is created by the bool constructor, by the
 * ProductImagesListEntity getter on first read, or by the ImagesList setter, and it is read by
 * CountImages, Merge, Clone and ExpliciteDispose. Build with constructAll set to true before
 * calling Merge when nested values should be filled too.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;





namespace Ox.CommonApplicationServices
{
    
    /// <summary>
    /// <p xmlns="http://www.w3.org/1999/xhtml">A product of the catalog.</p></summary>
    
    [Serializable]
    [ServiceValidator(typeof(ProductValidator))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    [XmlRoot("Product")]
	public class ProductEntity : ProductIdEntity, Ox.CommonApplicationServices.Contracts.IProductEntity, ICloneable
	{
		/// <summary>
		/// Backs BigImgFileName. Merge copies the source's file name only when IsNullOrEmpty
		/// reports this one as empty, so a name already set here survives the merge.
		/// </summary>
		private string bigImgFileName;
        /// <summary>
        /// Merge never reads or writes this value, so a merged product keeps its own, null
        /// included.
        /// </summary>
        [IgnoreServicePropertyInfos]
        public int? OptPropertyID{ get { return optPropertyID; } set { optPropertyID = value; } }

		private int? optPropertyID;
		
		/// <summary>
		/// Null means the shipping delay is unset. Merge tests nullable values with HasValue, so a
		/// stored 0 counts as set. With this at 0 and the source at 5, the value stays 0; with this
		/// at null, it becomes 5.
		/// </summary>
		private int? daysToShip;
		
		/// <summary xmlns="http://www.w3.org/1999/xhtml">
		/// <p>The full description for the product (used for the product sheet)</p>
		/// </summary>
		private string description;

		/// <summary xmlns="http://www.w3.org/1999/xhtml">
		/// <p>The full title for the product.</p>
		/// </summary>
                
		private string name;
		
		/// <summary>
		/// Merge fills metaTitle, metaKeywords and metaDescription from the source independently of
		/// one another, so a product can end up with its own title and the source's keywords.
		/// </summary>
		private string metaTitle;
		
		private string metaKeywords;
		
		/// <summary>
		/// Metadata subtags for product description
		/// </summary>
		private string metaDescription;
		
		/// <summary xmlns="http://www.w3.org/1999/xhtml">
		/// <p>Intended for spiders. This is an optional metadata field intended for Search Engines. A typical use would be to offer a text similar, but not necessarily identical to the product title.</p>
		/// </summary>
		private string longDescription;
		
        /// <summary>
        /// The base price slot. It stays null after the parameterless constructor, and Merge then
        /// skips it entirely, because Merge only fills a price object that already exists on this
        /// product.
        /// </summary>
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price { get { return price; } set { price = value; } }

		private PriceVATModeEntity price;
		
		
		/// <summary xmlns="http://www.w3.org/1999/xhtml">
		/// <p>Surcharge price for handling applied only for the 1st product in a packages</p>
		/// </summary>
		private double? handlingSurcharge1ST;
		
		/// <summary xmlns="http://www.w3.org/1999/xhtml">
		/// <p>Surcharge price for handling applied for all additional products in a packages</p>
		/// </summary>
		private double? handlingSurchargeOthers;
		
		/// <summary xmlns="http://www.w3.org/1999/xhtml">
		/// <p>Ecotax price included in the price of the product</p>
		/// </summary>
		private double? ecoTaxTI;
		
		/// <summary xmlns="http://www.w3.org/1999/xhtml">
		/// <p>Packages ship price for the 1st product</p>
		/// </summary>
		private double? shipPrice;
		
		/// <summary xmlns="http://www.w3.org/1999/xhtml">
		/// <p>Weight in grams (g) of the packaged product.</p>
		/// </summary>
		private int? weight;
		
        /// <summary>
        /// Shipping dimension for rating
        /// </summary>
        private int? dimensionHeight;
        
        /// <summary>
        /// Shipping dimension for rating
        /// </summary>
        private int? dimensionLength;
        
        /// <summary>
        /// Shipping dimension for rating
        /// </summary>
        private int? dimensionWidth;
		
		/// <summary xmlns="http://www.w3.org/1999/xhtml">
		/// <p>The filename of the small image displayed with products in browser lists.</p>
		/// </summary>
		private string smallImgFileName;

        /// <summary>
        /// Merge copies the source name only when this one is empty, so a name already set is never
        /// replaced.
        /// </summary>
        [ServicePropertyInfos(Order = 2)]
        [SEOuseful(BestPractice=true, BestPosition=0)]
        public string Name { get { return name; } set { name = value; } }

		/// <summary>
		/// Both quantities are null unless the constructor runs with constructAll set to true.
		/// Merge writes into these objects rather than replacing them, so while they are null the
		/// source's stock values are never taken.
		/// </summary>
		private QuantityEntity quantityReorder;
		private QuantityEntity quantityInStock;
		/// <summary>
		/// Merge takes the source rate only while this is null; a rate of 0 counts as set and is
		/// kept.
		/// </summary>
		private double? taxRate;



        [ServicePropertyInfos(Order = 3)]
        public string Description { get { return description; } set { description = value; } }





        [ServicePropertyInfos(Order = 6)]
        public double? TaxRate { get { return taxRate; } set { taxRate = value; } }
        [ServicePropertyInfos(Order = 7)]
        public double? EcotaxTI { get { return ecoTaxTI; } set { ecoTaxTI = value; } }
        [ServicePropertyInfos(Order = 8)]
        public string LongDescription { get { return longDescription; } set { longDescription = value; } }
        [ServicePropertyInfos(Order = 9)]
        public string BigImgFileName { get { return bigImgFileName; } set { bigImgFileName = value; } }
        [ServicePropertyInfos(Order = 10)]
        public string SmallImgFileName { get { return smallImgFileName; } set { smallImgFileName = value; } }
        
		/// <summary>
		/// The three category slots. Merge copies only the Name of each from the source, and only
		/// into a category object this product already has; a null slot here stays null.
		/// </summary>
		private CategoryEntity category1;
		private CategoryEntity category2;
		private CategoryEntity category3;
		
		

        /// <summary>
        /// Assigning null to a category slot makes Merge skip that slot's name.
        /// </summary>
        [ServicePropertyInfos(Order = 12)]
        public CategoryEntity Category1 { get { return category1; } set { category1 = value; } }
        [ServicePropertyInfos(Order = 13)]
        public CategoryEntity Category2 { get { return category2; } set { category2 = value; } }
        [ServicePropertyInfos(Order = 14)]
        public CategoryEntity Category3 { get { return category3; } set { category3 = value; } }

		/// <summary>
		/// familyName is merged as a plain string, while brand is merged by copying only its Name
		/// into an existing BrandEntity.
		/// </summary>
		private string familyName;
		private BrandEntity brand;


        [ServicePropertyInfos(Order = 15)]
        public string FamilyName { get { return familyName; } set { familyName = value; } }
        [ServicePropertyInfos(Order = 16)]
        public BrandEntity Brand { get { return brand; } set { brand = value; } }



        /// <summary>
        /// Setting this property replaces the object. Merge instead changes Value and Append on the
        /// existing object, so a QuantityEntity shared with another product (for example after
        /// Clone) changes for both.
        /// </summary>
        [IgnoreServicePropertyInfos]
        public QuantityEntity QuantityInStock { get { return quantityInStock; } set { quantityInStock = value; } }
        [IgnoreServicePropertyInfos]
        public QuantityEntity QuantityReorder { get { return quantityReorder; } set { quantityReorder = value; } }



        /// <summary>
        /// ShowInStockNote and ShowStockLevel have three states. Null means unset and is the only
        /// state Merge overwrites, so an explicit false is kept.
        /// </summary>
        [ServicePropertyInfos(Order = 19)]
        public bool? ShowInStockNote { get { return showInStockNote; } set { showInStockNote = value; } }
        
		private bool? showInStockNote;
		private bool? showStockLevel;
		
        [ServicePropertyInfos(Order = 20)]
        public bool? ShowStockLevel { get { return showStockLevel; } set { showStockLevel = value; } }
        [ServicePropertyInfos(Order = 21)]
		public int? DaysToShip { get { return daysToShip; } set { daysToShip = value; } }
        [ServicePropertyInfos(Order = 22)]
		public bool? ShowIfOutOfStock { get { return showIfOutOfStock; } set { showIfOutOfStock = value; } }
        [ServicePropertyInfos(Order = 23)]
		public bool? SaleIfOutOfStock { get { return saleIfOutOfStock; } set { saleIfOutOfStock = value; } }
        /// <summary>
        /// Merge copies this as an opaque number, and only while it is null.
        /// </summary>
        [ServicePropertyInfos(Order = 24)]
		public int?	SaleIfOutOfStockScenario { get { return saleIfOutOfStockScenario; } set { saleIfOutOfStockScenario = value; } }
        [ServicePropertyInfos(Order = 25)]
		public bool? ShowDaysToship { get { return showDaysToship; } set { showDaysToship = value; } }
		
		private bool? showIfOutOfStock;
		private bool? saleIfOutOfStock;
		private int? saleIfOutOfStockScenario;
		
		/// <summary>
		/// Flag to show the days to ship note
		/// </summary>
		private bool? showDaysToship;
		
        /// <summary>
        /// Weight and the three dimensions are merged one by one. A product with only a height set
        /// keeps that height and takes the source's width, length and weight.
        /// </summary>
        [ServicePropertyInfos(Order = 26)]
        public int? Weight { get { return weight; } set { weight = value; } }
        [ServicePropertyInfos(Order = 27)]
		public int? DimensionHeight { get { return dimensionHeight; } set { dimensionHeight = value; } }
        [ServicePropertyInfos(Order = 28)]
		public int? DimensionWidth { get { return dimensionWidth; } set { dimensionWidth = value; } }
        [ServicePropertyInfos(Order = 29)]
		public int? DimensionLength { get { return dimensionLength; } set { dimensionLength = value; } }
		
        /// <summary>
        /// Both surcharges and ShipPrice are merged only while null, so a surcharge of 0 on this
        /// product is kept as a deliberate value.
        /// </summary>
        [ServicePropertyInfos(Order = 30)]
        public double? HandlingSurcharge1ST { get { return handlingSurcharge1ST; } set { handlingSurcharge1ST = value; } }
        [ServicePropertyInfos(Order = 31)]
        public double? HandlingSurchargeOthers { get { return handlingSurchargeOthers; } set { handlingSurchargeOthers = value; } }
        [ServicePropertyInfos(Order = 32)]
        public double? ShipPrice { get { return shipPrice; } set { shipPrice = value; } }
        [ServicePropertyInfos(Order = 33)]
		public string DiscountGridCode { get { return discountGridCode; } set { discountGridCode = value; } }
        [ServicePropertyInfos(Order = 34)]
		public string MetaTitle { get { return metaTitle; } set { metaTitle = value; } }
        [ServicePropertyInfos(Order = 35)]
		public string MetaDescription { get { return metaDescription; } set { metaDescription = value; } }
        [ServicePropertyInfos(Order = 36)]
		public string MetaKeywords { get { return metaKeywords; } set { metaKeywords = value; } }

		/// <summary>
		/// Merge treats an empty grid code as unset and replaces it with the source's code.
		/// </summary>
		private string discountGridCode;

		/// <summary>
		/// Nine further price slots beside price. The bool constructor with constructAll creates
		/// all of them. Merge fills price1 to price4 from the source and does not read price5 to
		/// price9.
		/// </summary>
		private PriceVATModeEntity price1;
		private PriceVATModeEntity price2;
		private PriceVATModeEntity price3;
		private PriceVATModeEntity price4;
		private PriceVATModeEntity price5;
		private PriceVATModeEntity price6;
		private PriceVATModeEntity price7;
		private PriceVATModeEntity price8;
		private PriceVATModeEntity price9;

        /// <summary>
        /// Like every price slot, Price1 can be replaced as a whole through this setter or through
        /// the IProductEntity setter, which casts the value to PriceVATModeEntity.
        /// </summary>
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price1 { get { return price1; } set { price1 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price2 { get { return price2; } set { price2 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price3 { get { return price3; } set { price3 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price4 { get { return price4; } set { price4 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price5 { get { return price5; } set { price5 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price6 { get { return price6; } set { price6 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price7 { get { return price7; } set { price7 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price8 { get { return price8; } set { price8 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price9 { get { return price9; } set { price9 = value; } }
		
		/// <summary>
		/// Merge and InitImagesList leave this value alone, so it keeps whatever it held before a
		/// merge.
		/// </summary>
		private DateTime? lastUpdateDate;
        
        [IgnoreServicePropertyInfos]
        [ServicePropertyInfos(Order = 46)]

        public DateTime? LastUpdateDate { get { return lastUpdateDate; } set { lastUpdateDate = value; } }  
        
        
        



        /// <summary>
        /// The seven additional-image settings. InitImagesList overwrites each with a fixed value,
        /// and Merge fills each one that is still null from the source.
        /// </summary>
        [ServicePropertyInfos(Order = 240)]
        public short? AdditionalImagesWidth { get { return additionalImagesWidth; } set { additionalImagesWidth = value; } }
        [ServicePropertyInfos(Order = 241)]
        public short? AdditionalImagesHeight { get { return additionalImagesHeight; } set { additionalImagesHeight = value; } }
        [ServicePropertyInfos(Order = 242)]
        public short? AdditionalImagesThumbnailWidth { get { return additionalImagesThumbnailWidth; } set { additionalImagesThumbnailWidth = value; } }
        [ServicePropertyInfos(Order = 243)]
        public byte? AdditionalImagesThumbnailChangeMode { get { return additionalImagesThumbnailChangeMode; } set { additionalImagesThumbnailChangeMode = value; } }
        [ServicePropertyInfos(Order = 244)]
        public short? AdditionalImagesZoomWidth { get { return additionalImagesZoomWidth; } set { additionalImagesZoomWidth = value; } }
        [ServicePropertyInfos(Order = 245)]
        public byte? AdditionalImagesZoomPosition { get { return additionalImagesZoomPosition; } set { additionalImagesZoomPosition = value; } }
        [ServicePropertyInfos(Order = 246)]
        public short? AdditionalImagesZoomHeight { get { return additionalImagesZoomHeight; } set { additionalImagesZoomHeight = value; } }

        
		private short? additionalImagesWidth;
		private short? additionalImagesHeight;
		private short? additionalImagesThumbnailWidth;
		private short? additionalImagesZoomWidth;
		private byte? additionalImagesZoomPosition;
		private short? additionalImagesZoomHeight;
		private byte? additionalImagesThumbnailChangeMode;

       
        /// <summary>
        /// The four linked-item values are merged one by one: the strings when empty, and the
        /// number and flag when null.
        /// </summary>
        [ServicePropertyInfos(Order = 250)]
        public int? LinkedItemID { get { return linkedItemID; } set { linkedItemID = value; } }
        [ServicePropertyInfos(Order = 251)]
        public string LinkedItemSKU { get { return linkedItemSKU; } set { linkedItemSKU = value; } }
        [ServicePropertyInfos(Order = 252)]
        public string LinkedItemLanguage { get { return linkedItemLanguage; } set { linkedItemLanguage = value; } }
        [ServicePropertyInfos(Order = 253)]
        public bool? LinkedUpdating { get { return linkedUpdating; } set { linkedUpdating = value; } }
        
		private int? linkedItemID;
		private string linkedItemSKU;
		private string linkedItemLanguage;
		private bool? linkedUpdating;

        [ServicePropertyInfos(Order = 254)]
        public string UrlExternalLink { get { return urlExternalLink; } set { urlExternalLink = value; } }
		
		/// <summary>
		/// Merge never touches this link, so it keeps its own value or null.
		/// </summary>
		private string urlExternalLink;
		
        /// <summary>
        /// OptionIsDefault, ItemCondition and Guarantee are nullable so that Merge can tell unset
        /// apart from false or 0.
        /// </summary>
        [ServicePropertyInfos(Order = 70)]
		public bool? OptionIsDefault { get { return optionIsDefault; } set { optionIsDefault = value; } }
        [ServicePropertyInfos(Order = 71)]
		public string EANCode { get { return eANCode; } set { eANCode = value; } }
        [ServicePropertyInfos(Order = 72)]
		public byte? ItemCondition { get { return itemCondition; } set { itemCondition = value; } }
        [ServicePropertyInfos(Order = 73)]
		public byte? Guarantee { get { return guarantee; } set { guarantee = value; } }
        
		private bool? optionIsDefault;
		private string eANCode;
		private byte? itemCondition;
		private byte? guarantee;
        

        /// <summary>
        /// Merge fills Visible while it is null but never touches Position, so a merged product
        /// keeps its own position, null included.
        /// </summary>
        [ServicePropertyInfos(Order = 132)]
        public bool? Visible { get { return visible; } set { visible = value; } }
        [ServicePropertyInfos(Order = 133)]
        public int? Position { get { return position; } set { position = value; } }
        [ServicePropertyInfos(Order = 134)]
        public string MPN { get { return mPN; } set { mPN = value; } }

		private bool? visible;
		private int? position;
		private string mPN;

		/// <summary>
		/// Ten strikethrough price slots that mirror the price slots. The bool constructor creates
		/// all ten. Merge fills strikethroughPrice to strikethroughPrice4 and does not read the
		/// last five.
		/// </summary>
		private PriceVATModeEntity strikethroughPrice;
		private PriceVATModeEntity strikethroughPrice1;
		private PriceVATModeEntity strikethroughPrice2;
		private PriceVATModeEntity strikethroughPrice3;
		private PriceVATModeEntity strikethroughPrice4;
		private PriceVATModeEntity strikethroughPrice5;
		private PriceVATModeEntity strikethroughPrice6;
		private PriceVATModeEntity strikethroughPrice7;
		private PriceVATModeEntity strikethroughPrice8;
		private PriceVATModeEntity strikethroughPrice9;

        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity StrikethroughPrice { get { return strikethroughPrice; } set { strikethroughPrice = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity StrikethroughPrice1 { get { return strikethroughPrice1; } set { strikethroughPrice1 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity StrikethroughPrice2 { get { return strikethroughPrice2; } set { strikethroughPrice2 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity StrikethroughPrice3 { get { return strikethroughPrice3; } set { strikethroughPrice3 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity StrikethroughPrice4 { get { return strikethroughPrice4; } set { strikethroughPrice4 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity StrikethroughPrice5 { get { return strikethroughPrice5; } set { strikethroughPrice5 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity StrikethroughPrice6 { get { return strikethroughPrice6; } set { strikethroughPrice6 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity StrikethroughPrice7 { get { return strikethroughPrice7; } set { strikethroughPrice7 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity StrikethroughPrice8 { get { return strikethroughPrice8; } set { strikethroughPrice8 = value; } }
        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity StrikethroughPrice9 { get { return strikethroughPrice9; } set { strikethroughPrice9 = value; } }
        
        
        
        /// <summary>
        /// UnitsForSale and UnitsForSale1 to UnitsForSale9 are merged one by one, each taking the
        /// source's value only while null.
        /// </summary>
        [ServicePropertyInfos(Order = 220)]
        public short? UnitsForSale { get { return unitsForSale; } set { unitsForSale = value; } }
        [ServicePropertyInfos(Order = 221)]
        public short? UnitsForSale1 { get { return unitsForSale1; } set { unitsForSale1 = value; } }
        [ServicePropertyInfos(Order = 222)]
        public short? UnitsForSale2 { get { return unitsForSale2; } set { unitsForSale2 = value; } }
        [ServicePropertyInfos(Order = 223)]
        public short? UnitsForSale3 { get { return unitsForSale3; } set { unitsForSale3 = value; } }
        [ServicePropertyInfos(Order = 224)]
        public short? UnitsForSale4 { get { return unitsForSale4; } set { unitsForSale4 = value; } }
        [ServicePropertyInfos(Order = 225)]
        public short? UnitsForSale5 { get { return unitsForSale5; } set { unitsForSale5 = value; } }
        [ServicePropertyInfos(Order = 226)]
        public short? UnitsForSale6 { get { return unitsForSale6; } set { unitsForSale6 = value; } }
        [ServicePropertyInfos(Order = 227)]
        public short? UnitsForSale7 { get { return unitsForSale7; } set { unitsForSale7 = value; } }
        [ServicePropertyInfos(Order = 228)]
        public short? UnitsForSale8 { get { return unitsForSale8; } set { unitsForSale8 = value; } }
        [ServicePropertyInfos(Order = 229)]
        public short? UnitsForSale9 { get { return unitsForSale9; } set { unitsForSale9 = value; } }

		private short? unitsForSale;
		private short? unitsForSale1;
		private short? unitsForSale2;
		private short? unitsForSale3;
		private short? unitsForSale4;
		private short? unitsForSale5;
		private short? unitsForSale6;
		private short? unitsForSale7;
		private short? unitsForSale8;
		private short? unitsForSale9;



        /// <summary>
        /// Merge fills CanonicalURLCustomizedContent and Cost when they are unset, but leaves
        /// TaxCountryISOCode as it is.
        /// </summary>
        [ServicePropertyInfos(Order = 230)]
        public string CanonicalURLCustomizedContent { get { return canonicalURLCustomizedContent; } set { canonicalURLCustomizedContent = value; } }
        [ServicePropertyInfos(Order = 231)]
        public string TaxCountryISOCode { get { return taxCountryISOCode; } set { taxCountryISOCode = value; } }
        [ServicePropertyInfos(Order = 232)]
        public double? Cost { get { return cost; } set { cost = value; } }

		private string canonicalURLCustomizedContent;
		private string taxCountryISOCode;
		private double? cost;

        /// <summary>
        /// Merge does not read the review figures, so a merged product keeps its own rating and
        /// count.
        /// </summary>
        [IgnoreServicePropertyInfos]
        public double? ReviewRating { get { return reviewRating; } set { reviewRating = value; } }
        [IgnoreServicePropertyInfos]
        public short? ReviewCount { get { return reviewCount; } set { reviewCount = value; } }

		private double? reviewRating;
		private short? reviewCount;



        /// <summary>
        /// Returns the live list, not a copy, so callers that add or remove items change this
        /// product's image slots. ImagesList, by contrast, builds a new array on each read.
        /// </summary>
        [IgnoreServicePropertyInfos]
        public List<ImagesListIdEntity> ProductImagesListEntity
        {
            get
            {
                // A null list, left by the parameterless constructor or by ExpliciteDispose, is
                // replaced here by an empty one, so this property never returns null.
                if (imagesList == null)
                {
                    imagesList = new List<ImagesListIdEntity>();
                }
                return imagesList;
            }
        }

		/// <summary>
		/// Null until it is created by the bool constructor, by the getter above, by the ImagesList
		/// setter, or by InitImagesList through that getter. ExpliciteDispose sets it back to null.
		/// </summary>
		private List<ImagesListIdEntity> imagesList;

		

		/// <summary>
		/// Ten discount-rule references. The bool constructor creates all ten. Merge never reads
		/// them, so they keep whatever this product already holds.
		/// </summary>
		private DiscountRuleIdEntity discountRuleId;
		private DiscountRuleIdEntity discountRuleId1;
		private DiscountRuleIdEntity discountRuleId2;
		private DiscountRuleIdEntity discountRuleId3;
		private DiscountRuleIdEntity discountRuleId4;
		private DiscountRuleIdEntity discountRuleId5;
		private DiscountRuleIdEntity discountRuleId6;
		private DiscountRuleIdEntity discountRuleId7;
		private DiscountRuleIdEntity discountRuleId8;
		private DiscountRuleIdEntity discountRuleId9;

        [ServicePropertyInfos(Order = 200)]
        public DiscountRuleIdEntity DiscountRuleId { get { return discountRuleId; } set { discountRuleId = value; } }
        [ServicePropertyInfos(Order = 201)]
        public DiscountRuleIdEntity DiscountRuleId1 { get { return discountRuleId1; } set { discountRuleId1 = value; } }
        [ServicePropertyInfos(Order = 202)]
        public DiscountRuleIdEntity DiscountRuleId2 { get { return discountRuleId2; } set { discountRuleId2 = value; } }
        [ServicePropertyInfos(Order = 203)]
        public DiscountRuleIdEntity DiscountRuleId3 { get { return discountRuleId3; } set { discountRuleId3 = value; } }
        [ServicePropertyInfos(Order = 204)]
        public DiscountRuleIdEntity DiscountRuleId4 { get { return discountRuleId4; } set { discountRuleId4 = value; } }
        [ServicePropertyInfos(Order = 205)]
        public DiscountRuleIdEntity DiscountRuleId5 { get { return discountRuleId5; } set { discountRuleId5 = value; } }
        [ServicePropertyInfos(Order = 206)]
        public DiscountRuleIdEntity DiscountRuleId6 { get { return discountRuleId6; } set { discountRuleId6 = value; } }
        [ServicePropertyInfos(Order = 207)]
        public DiscountRuleIdEntity DiscountRuleId7 { get { return discountRuleId7; } set { discountRuleId7 = value; } }
        [ServicePropertyInfos(Order = 208)]
        public DiscountRuleIdEntity DiscountRuleId8 { get { return discountRuleId8; } set { discountRuleId8 = value; } }
        [ServicePropertyInfos(Order = 209)]
        public DiscountRuleIdEntity DiscountRuleId9 { get { return discountRuleId9; } set { discountRuleId9 = value; } }
		

        /// <summary>
        /// Releases the image slots before the base cleanup runs. The finally block makes
        /// base.ExpliciteDispose run even when disposing an image throws.
        /// </summary>
        override protected void ExpliciteDispose()
        {
            try
            {
                // Skipped when the list was never built, so a product that never touched its
                // images is disposed without creating one.
                if (this.imagesList != null)
                {
                    this.imagesList.DisposeAll<ImagesListIdEntity>();
                    // Clearing after DisposeAll drops the references to the disposed items. The
                    // null assignment below lets ProductImagesListEntity build a fresh empty list
                    // if the property is read again.
                    this.imagesList.Clear();
                    this.imagesList = null;
                }
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        
        /// <summary>
        /// Leaves every nested entity and the image list null. Merge on such an instance therefore
        /// fills only plain values and skips prices, quantities, categories and the brand.
        /// </summary>
        internal ProductEntity()
		{
            // always have an itemsku not null
            this.ItemSKU = " ";
		}

		/// <summary>
		/// Runs the parameterless constructor first, so ItemSKU is already set, and then always
		/// creates an empty image list. With constructAll false, the nested entities stay null just
		/// as with the parameterless constructor.
		/// </summary>
		internal ProductEntity(bool constructAll):this()
		{
			// Because the list exists here, ImagesList reads as an empty array rather than null on
			// every instance built this way, and Merge's image step then finds no slots to pair.
			this.imagesList = new List<ImagesListIdEntity>();
			
			// constructAll creates empty objects for both quantities, every price and
			// strikethrough price slot, every discount rule, the three categories, the three
			// option-value slots and the brand, which gives Merge a target for each nested value.
			if (constructAll)
			{
                this.quantityInStock = new QuantityEntity();
                this.quantityReorder = new QuantityEntity();

                this.price	= new PriceVATModeEntity();
				this.price1	= new PriceVATModeEntity();
				this.price2 = new PriceVATModeEntity();
				this.price3 = new PriceVATModeEntity();
				this.price4 = new PriceVATModeEntity();
				this.price5 = new PriceVATModeEntity();
				this.price6 = new PriceVATModeEntity();
				this.price7 = new PriceVATModeEntity();
				this.price8 = new PriceVATModeEntity();
                this.price9 = new PriceVATModeEntity();

                this.category1 = new CategoryEntity();
                this.category2 = new CategoryEntity();
                this.category3 = new CategoryEntity();

                // The option-value slots are assigned through their properties, while every other
                // slot here is assigned through its backing field.
                this.OptionValues1 = new OptionValuesEntity();
                this.OptionValues2 = new OptionValuesEntity();
                this.OptionValues3 = new OptionValuesEntity();

                this.brand = new BrandEntity();

                this.strikethroughPrice = new PriceVATModeEntity();
                this.strikethroughPrice1 = new PriceVATModeEntity();
                this.strikethroughPrice2 = new PriceVATModeEntity();
                this.strikethroughPrice3 = new PriceVATModeEntity();
                this.strikethroughPrice4 = new PriceVATModeEntity();
                this.strikethroughPrice5 = new PriceVATModeEntity();
                this.strikethroughPrice6 = new PriceVATModeEntity();
                this.strikethroughPrice7 = new PriceVATModeEntity();
                this.strikethroughPrice8 = new PriceVATModeEntity();
                this.strikethroughPrice9 = new PriceVATModeEntity();

                this.discountRuleId = new DiscountRuleIdEntity();
                this.discountRuleId1 = new DiscountRuleIdEntity();
                this.discountRuleId2 = new DiscountRuleIdEntity();
                this.discountRuleId3 = new DiscountRuleIdEntity();
                this.discountRuleId4 = new DiscountRuleIdEntity();
                this.discountRuleId5 = new DiscountRuleIdEntity();
                this.discountRuleId6 = new DiscountRuleIdEntity();
                this.discountRuleId7 = new DiscountRuleIdEntity();
                this.discountRuleId8 = new DiscountRuleIdEntity();
                this.discountRuleId9 = new DiscountRuleIdEntity();
			}
		}
		
		/// <summary>
		/// Counts the image slots that name at least one file, which can be fewer than the number
		/// of slots. After InitImagesList with an item whose three file names are all empty, the
		/// list has ten slots but this returns 0.
		/// </summary>
		public int CountImages()
		{
			// The result ranges from 0 to the number of slots; an empty list gives 0.
			int ret = 0;
			
			// The ProductImagesListEntity getter builds the list when no constructor did. It counts
			// a slot when any one of its three file names is set. For example, slots with
			// (img, -, -), (-, -, -) and (-, thumb, zoom) give 2.
			for (int pos = 0; pos < this.ProductImagesListEntity.Count; ++pos)
				if (!this.imagesList[pos].ImgFileName.IsNullOrEmpty() || !this.imagesList[pos].ThumbnailImgFileName.IsNullOrEmpty() || !this.imagesList[pos].ZoomImgFileName.IsNullOrEmpty())
					ret ++;
			
			return ret;
		}
		
		/// <summary>
		/// Fills the images list with the given item and resets the additional images settings.
		/// </summary>
		public void InitImagesList(ImagesListEntity imagesListitem)
		{
			// The first slot holds the item itself and the other nine hold copies of it, so each
			// slot keeps its own file names.
			for (int i = 0; i < 10; i++)
				this.ProductImagesListEntity.Add(i == 0 ? imagesListitem : SerializationUtils.LoadObjectBinnary<ImagesListEntity>(SerializationUtils.SaveObjectBinnary(imagesListitem)));
            // The loop above appends the ten slots to whatever the list already holds, so a second
            // call leaves twenty. The settings below are then overwritten with fixed values: zoom
            // position 4 and the others 0. Because they now have values, a later Merge will not
            // replace them from the source.
            additionalImagesZoomPosition = 4;
			this.additionalImagesWidth = this.additionalImagesHeight = this.additionalImagesThumbnailWidth = this.additionalImagesZoomWidth = this.additionalImagesZoomHeight = 0;
			this.additionalImagesThumbnailChangeMode = 0;
		}
		
		/// <summary>
		/// Merge all attribute values not already defined with source values.
		/// </summary>
		public void Merge(IProductEntity sourceEntity)
		{
			// Every step reads sourceEntity directly, so a null source throws a
			// NullReferenceException at this first line before anything has changed. Strings count
			// as unset when IsNullOrEmpty reports them so, and the steps do not depend on one
			// another.
			if (this.BigImgFileName.IsNullOrEmpty()) this.BigImgFileName = sourceEntity.BigImgFileName;
			if (this.SmallImgFileName.IsNullOrEmpty()) this.SmallImgFileName = sourceEntity.SmallImgFileName;
			
			// Image slots are paired by position up to the shorter of the two arrays. With three
			// slots here and two in the source, slots 0 and 1 are filled and slot 2 is untouched.
			// Each read of ImagesList builds a new array, but its elements are the list's own
			// objects, so the assignments reach this product's slots.
			if ((this.ImagesList != null) && (sourceEntity.ImagesList != null) && (this.ImagesList.Length > 0) && (sourceEntity.ImagesList.Length > 0))
				for (int pos = 0; (pos < this.ImagesList.Length) && (pos < sourceEntity.ImagesList.Length); pos ++)
				{
					if (this.ImagesList[pos].ImgFileName.IsNullOrEmpty()) this.ImagesList[pos].ImgFileName = sourceEntity.ImagesList[pos].ImgFileName;
					if (this.ImagesList[pos].ZoomImgFileName.IsNullOrEmpty()) this.ImagesList[pos].ZoomImgFileName = sourceEntity.ImagesList[pos].ZoomImgFileName;
					if (this.ImagesList[pos].ThumbnailImgFileName.IsNullOrEmpty()) this.ImagesList[pos].ThumbnailImgFileName = sourceEntity.ImagesList[pos].ThumbnailImgFileName;
				}
			
			if (!this.DaysToShip.HasValue) this.DaysToShip = sourceEntity.DaysToShip;
			if (this.Description.IsNullOrEmpty()) this.Description = sourceEntity.Description;
			if (this.Name.IsNullOrEmpty()) this.Name = sourceEntity.Name;
			if (this.MetaTitle.IsNullOrEmpty()) this.MetaTitle = sourceEntity.MetaTitle;
			if (this.MetaKeywords.IsNullOrEmpty()) this.MetaKeywords = sourceEntity.MetaKeywords;
			if (this.MetaDescription.IsNullOrEmpty()) this.MetaDescription = sourceEntity.MetaDescription;
			if (this.LongDescription.IsNullOrEmpty()) this.LongDescription = sourceEntity.LongDescription;
			if (this.LongDescription.IsNullOrEmpty()) this.LongDescription = sourceEntity.LongDescription;
			
			if (this.ItemSKU.IsNullOrEmpty()) this.ItemSKU = sourceEntity.ItemSKU;
			if (!this.HandlingSurcharge1ST.HasValue) this.HandlingSurcharge1ST = sourceEntity.HandlingSurcharge1ST;
			if (!this.HandlingSurchargeOthers.HasValue) this.HandlingSurchargeOthers = sourceEntity.HandlingSurchargeOthers;
			if (!this.EcotaxTI.HasValue) this.EcotaxTI = sourceEntity.EcotaxTI;
			if (!this.ShipPrice.HasValue) this.ShipPrice = sourceEntity.ShipPrice;
			if (!this.Weight.HasValue) this.Weight = sourceEntity.Weight;
			if (!this.DimensionHeight.HasValue) this.DimensionHeight = sourceEntity.DimensionHeight;
			if (!this.DimensionLength.HasValue) this.DimensionLength = sourceEntity.DimensionLength;
			if (!this.DimensionWidth.HasValue) this.DimensionWidth = sourceEntity.DimensionWidth;
			// A stock quantity is filled only when this object exists, its Value is null and the
			// source object exists. Value is then copied even if the source's Value is also null.
			// Append is taken from the source only when this Append is unset: this {null, true}
			// with source {7, false} becomes {7, true}.
			if (this.QuantityReorder != null && !this.QuantityReorder.Value.HasValue
                && sourceEntity.QuantityReorder != null)
			{
				this.QuantityReorder.Value = sourceEntity.QuantityReorder.Value;
				if (!this.QuantityReorder.Append.HasValue) this.QuantityReorder.Append = sourceEntity.QuantityReorder.Append;
			}
			// Unlike QuantityReorder, Append here is overwritten whenever the source has one. This
			// {null, true} with source {7, false} becomes {7, false}; when the source's Append is
			// null, this Append stays true.
			if (this.QuantityInStock != null && !this.QuantityInStock.Value.HasValue
                && sourceEntity.QuantityInStock != null)
			{
				this.QuantityInStock.Value = sourceEntity.QuantityInStock.Value;
				if (sourceEntity.QuantityInStock.Append.HasValue) this.QuantityInStock.Append = sourceEntity.QuantityInStock.Append;
			}
			if (!this.TaxRate.HasValue) this.TaxRate = sourceEntity.TaxRate;
			
			// A price slot is filled only when this slot exists, the source slot exists and this
			// Value is null. Value and VATIncluded are then copied as a pair, so VATIncluded is
			// overwritten even if it was set: this {null, true} with source {12.5, false} becomes
			// {12.5, false}, while this {10, true} is left alone.
			if (this.Price != null && sourceEntity.Price != null
                && !this.Price.Value.HasValue)
			{
				this.Price.Value = sourceEntity.Price.Value;
				this.Price.VATIncluded = sourceEntity.Price.VATIncluded;
			}
			if (this.Price1 != null && sourceEntity.Price1 != null
                && !this.Price1.Value.HasValue)
			{
				this.Price1.Value = sourceEntity.Price1.Value;
				this.Price1.VATIncluded = sourceEntity.Price1.VATIncluded;
			}
			if (this.Price2 != null && sourceEntity.Price2 != null
                && !this.Price2.Value.HasValue)
			{
				this.Price2.Value = sourceEntity.Price2.Value;
				this.Price2.VATIncluded = sourceEntity.Price2.VATIncluded;
			}
			if (this.Price3 != null && sourceEntity.Price3 != null
                && !this.Price3.Value.HasValue)
			{
				this.Price3.Value = sourceEntity.Price3.Value;
				this.Price3.VATIncluded = sourceEntity.Price3.VATIncluded;
			}
			if (this.Price4 != null && sourceEntity.Price4 != null
                && !this.Price4.Value.HasValue)
			{
				this.Price4.Value = sourceEntity.Price4.Value;
				this.Price4.VATIncluded = sourceEntity.Price4.VATIncluded;
			}
			
			// fields from Category 1-2-3
            if (this.Category1 != null 
                && sourceEntity.Category1 != null
                && this.Category1.Name.IsNullOrEmpty()) this.Category1.Name = sourceEntity.Category1.Name;
            if (this.Category2 != null
              && sourceEntity.Category2 != null && this.Category2.Name.IsNullOrEmpty()) this.Category2.Name = sourceEntity.Category2.Name;
            if (this.Category3 != null
              && sourceEntity.Category3 != null && this.Category3.Name.IsNullOrEmpty()) this.Category3.Name = sourceEntity.Category3.Name;

			if (this.FamilyName.IsNullOrEmpty()) this.FamilyName = sourceEntity.FamilyName;
			
			// fields from Brand
            if (this.Brand != null
                && sourceEntity.Brand != null
                && this.Brand.Name.IsNullOrEmpty()) this.Brand.Name = sourceEntity.Brand.Name;
			
			if (!this.ShowIfOutOfStock.HasValue) this.ShowIfOutOfStock = sourceEntity.ShowIfOutOfStock;
			if (!this.SaleIfOutOfStock.HasValue) this.SaleIfOutOfStock = sourceEntity.SaleIfOutOfStock;
			if (!this.SaleIfOutOfStockScenario.HasValue) this.SaleIfOutOfStockScenario = sourceEntity.SaleIfOutOfStockScenario;
			if (!this.ShowDaysToship.HasValue) this.ShowDaysToship = sourceEntity.ShowDaysToship;
			if (!this.ShowInStockNote.HasValue) this.ShowInStockNote = sourceEntity.ShowInStockNote;
			if (!this.ShowStockLevel.HasValue) this.ShowStockLevel = sourceEntity.ShowStockLevel;
			
			// ProductLanguage and ItemSKU are members inherited from the base class. They are
			// merged with the same empty-string rule as this class's own strings.
			if (this.ProductLanguage.IsNullOrEmpty()) this.ProductLanguage = sourceEntity.ProductLanguage;
			if (this.DiscountGridCode.IsNullOrEmpty()) this.DiscountGridCode = sourceEntity.DiscountGridCode;
			
			// After InitImagesList these settings already hold values, so this block fills them
			// only on products whose image settings were never initialised.
			if (!this.AdditionalImagesWidth.HasValue) this.AdditionalImagesWidth = sourceEntity.AdditionalImagesWidth;
			if (!this.AdditionalImagesHeight.HasValue) this.AdditionalImagesHeight = sourceEntity.AdditionalImagesHeight;
			if (!this.AdditionalImagesThumbnailWidth.HasValue) this.AdditionalImagesThumbnailWidth = sourceEntity.AdditionalImagesThumbnailWidth;
			if (!this.AdditionalImagesZoomWidth.HasValue) this.AdditionalImagesZoomWidth = sourceEntity.AdditionalImagesZoomWidth;
			if (!this.AdditionalImagesZoomPosition.HasValue) this.AdditionalImagesZoomPosition = sourceEntity.AdditionalImagesZoomPosition;
			if (!this.AdditionalImagesZoomHeight.HasValue) this.AdditionalImagesZoomHeight = sourceEntity.AdditionalImagesZoomHeight;
			if (!this.AdditionalImagesThumbnailChangeMode.HasValue) this.AdditionalImagesThumbnailChangeMode = sourceEntity.AdditionalImagesThumbnailChangeMode;
			
			if (!this.LinkedItemID.HasValue) this.LinkedItemID = sourceEntity.LinkedItemID;
			if (this.LinkedItemSKU.IsNullOrEmpty()) this.LinkedItemSKU = sourceEntity.LinkedItemSKU;
			if (this.LinkedItemLanguage.IsNullOrEmpty()) this.LinkedItemLanguage = sourceEntity.LinkedItemLanguage;
			if (!this.LinkedUpdating.HasValue) this.LinkedUpdating = sourceEntity.LinkedUpdating;
			if (!this.OptionIsDefault.HasValue) this.OptionIsDefault = sourceEntity.OptionIsDefault;
			
			if (this.EANCode.IsNullOrEmpty()) this.EANCode = sourceEntity.EANCode;
			if (!this.ItemCondition.HasValue) this.ItemCondition = sourceEntity.ItemCondition;
			if (!this.Guarantee.HasValue) this.Guarantee = sourceEntity.Guarantee;
			// Each units-for-sale slot is merged independently of its price slot. This includes
			// UnitsForSale5 to UnitsForSale9, whose price slots Merge does not fill.
			if (!this.UnitsForSale.HasValue) this.UnitsForSale = sourceEntity.UnitsForSale;
			if (!this.UnitsForSale1.HasValue) this.UnitsForSale1 = sourceEntity.UnitsForSale1;
			if (!this.UnitsForSale2.HasValue) this.UnitsForSale2 = sourceEntity.UnitsForSale2;
			if (!this.UnitsForSale3.HasValue) this.UnitsForSale3 = sourceEntity.UnitsForSale3;
			if (!this.UnitsForSale4.HasValue) this.UnitsForSale4 = sourceEntity.UnitsForSale4;
			if (!this.UnitsForSale5.HasValue) this.UnitsForSale5 = sourceEntity.UnitsForSale5;
			if (!this.UnitsForSale6.HasValue) this.UnitsForSale6 = sourceEntity.UnitsForSale6;
			if (!this.UnitsForSale7.HasValue) this.UnitsForSale7 = sourceEntity.UnitsForSale7;
			if (!this.UnitsForSale8.HasValue) this.UnitsForSale8 = sourceEntity.UnitsForSale8;
			if (!this.UnitsForSale9.HasValue) this.UnitsForSale9 = sourceEntity.UnitsForSale9;
			if (!this.Cost.HasValue) this.Cost = sourceEntity.Cost;
			if (!this.Visible.HasValue) this.Visible = sourceEntity.Visible;
			// MPN and EANCode are merged like any other string, so a product with no codes takes
			// the source's codes.
			if (this.MPN.IsNullOrEmpty()) this.MPN = sourceEntity.MPN;
			
			// fields from OptionTypes1/2/3
			if (this.OptionTypes1 != null)
			{
                // Option types are filled only inside an OptionTypes object that already exists on
                // this product. Name and SystemName are tested separately, and a null source
                // option type leaves both as they are.
                if (this.OptionTypes1.Name.IsNullOrEmpty() && sourceEntity.OptionTypes1 != null) 
                    this.OptionTypes1.Name = sourceEntity.OptionTypes1.Name;
                if (this.OptionTypes1.SystemName.IsNullOrEmpty() && sourceEntity.OptionTypes1 != null) 
                    this.OptionTypes1.SystemName = sourceEntity.OptionTypes1.SystemName;
			}
			if (this.OptionTypes2 != null)
			{
                if (this.OptionTypes2.Name.IsNullOrEmpty() && sourceEntity.OptionTypes2 != null) 
                    this.OptionTypes2.Name = sourceEntity.OptionTypes2.Name;
                if (this.OptionTypes2.SystemName.IsNullOrEmpty() && sourceEntity.OptionTypes2 != null) 
                    this.OptionTypes2.SystemName = sourceEntity.OptionTypes2.SystemName;
			}
			if (this.OptionTypes3 != null)
			{
                if (this.OptionTypes3.Name.IsNullOrEmpty() && sourceEntity.OptionTypes3 != null) 
                    this.OptionTypes3.Name = sourceEntity.OptionTypes3.Name;
                if (this.OptionTypes3.SystemName.IsNullOrEmpty() && sourceEntity.OptionTypes3 != null) 
                    this.OptionTypes3.SystemName = sourceEntity.OptionTypes3.SystemName;
			}
			
			// The first five strikethrough slots follow the same rule as the price slots above:
			// Value and VATIncluded are copied as a pair, and only into an existing slot whose
			// Value is null.
			if (this.StrikethroughPrice != null && 
                sourceEntity.StrikethroughPrice != null
                && !this.StrikethroughPrice.Value.HasValue)
			{
				this.StrikethroughPrice.Value = sourceEntity.StrikethroughPrice.Value;
				this.StrikethroughPrice.VATIncluded = sourceEntity.StrikethroughPrice.VATIncluded;
			}
			if (this.StrikethroughPrice1 != null
                && sourceEntity.StrikethroughPrice1 != null
                && !this.StrikethroughPrice1.Value.HasValue)
			{
				this.StrikethroughPrice1.Value = sourceEntity.StrikethroughPrice1.Value;
				this.StrikethroughPrice1.VATIncluded = sourceEntity.StrikethroughPrice1.VATIncluded;
			}
			if (this.StrikethroughPrice2 != null 
                && sourceEntity.StrikethroughPrice2 != null
                && !this.StrikethroughPrice2.Value.HasValue)
			{
				this.StrikethroughPrice2.Value = sourceEntity.StrikethroughPrice2.Value;
				this.StrikethroughPrice2.VATIncluded = sourceEntity.StrikethroughPrice2.VATIncluded;
			}
			if (this.StrikethroughPrice3 != null 
                && sourceEntity.StrikethroughPrice3 != null
                && !this.StrikethroughPrice3.Value.HasValue)
			{
				this.StrikethroughPrice3.Value = sourceEntity.StrikethroughPrice3.Value;
				this.StrikethroughPrice3.VATIncluded = sourceEntity.StrikethroughPrice3.VATIncluded;
			}
			if (this.StrikethroughPrice4 != null
                && sourceEntity.StrikethroughPrice4 != null
                && !this.StrikethroughPrice4.Value.HasValue)
			{
				this.StrikethroughPrice4.Value = sourceEntity.StrikethroughPrice4.Value;
				this.StrikethroughPrice4.VATIncluded = sourceEntity.StrikethroughPrice4.VATIncluded;
			}
			
			if (this.CanonicalURLCustomizedContent.IsNullOrEmpty()) this.CanonicalURLCustomizedContent = sourceEntity.CanonicalURLCustomizedContent;
		}

        #region IProductEntity Interface

        /// <summary>
        /// Each explicit interface setter casts to the concrete type. Assigning any other
        /// IPriceVATModeEntity implementation therefore throws InvalidCastException, while null
        /// passes the cast and empties the slot.
        /// </summary>
        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Price 
        { 
            get { return this.Price; }
            set { this.Price = (PriceVATModeEntity)value; } 
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Price1
        {
            get { return this.Price1; }
            set { this.Price1 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Price2
        {
            get { return this.Price2; }
            set { this.Price2 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Price3
        {
            get { return this.Price3; }
            set { this.Price3 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Price4
        {
            get { return this.Price4; }
            set { this.Price4 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Price5
        {
            get { return this.Price5; }
            set { this.Price5 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Price6
        {
            get { return this.Price6; }
            set { this.Price6 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Price7
        {
            get { return this.Price7; }
            set { this.Price7 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Price8
        {
            get { return this.Price8; }
            set { this.Price8 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Price9
        {
            get { return this.Price9; }
            set { this.Price9 = (PriceVATModeEntity)value; }
        }

        IQuantityEntity Ox.CommonApplicationServices.Contracts.IProductEntity.QuantityInStock
        {
            get { return this.QuantityInStock; }
            set { this.QuantityInStock = (QuantityEntity)value; }
        }

        IQuantityEntity Ox.CommonApplicationServices.Contracts.IProductEntity.QuantityReorder
        {
            get { return this.QuantityReorder; }
            set { this.QuantityReorder = (QuantityEntity)value; }
        }

        /// <summary>
        /// The category and brand members read and write the backing fields directly, while the
        /// price and quantity members go through the public properties; both reach the same
        /// storage.
        /// </summary>
        ICategoryEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Category1
        {
            get { return this.category1; }
            set { this.category1 = (CategoryEntity)value; }
        }

        ICategoryEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Category2
        {
            get { return this.category2; }
            set { this.category2 = (CategoryEntity)value; }
        }

        ICategoryEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Category3
        {
            get { return this.category3; }
            set { this.category3 = (CategoryEntity)value; }
        }

        IBrandEntity Ox.CommonApplicationServices.Contracts.IProductEntity.Brand
        {
            get { return this.brand; }
            set { this.brand = (BrandEntity)value; }
        }

        /// <summary>
        /// Serialized as an ImagesList element with one ImageList child per slot. The getter
        /// returns a new array on each read, or null when no list was ever built. Changing the
        /// array's length has no effect on this product, but changing its elements does.
        /// </summary>
        [XmlArray("ImagesList")]
        [XmlArrayItem("ImageList")]
        [IgnoreServicePropertyInfos()]
        [ServicePropertyInfos()]
        public ImagesListIdEntity[] ImagesList
        {
            get
            {
                // Returning null rather than an empty array when no list exists is what lets
                // Merge's null check skip the image step.
                if (this.imagesList != null)
                    return this.imagesList.ToArray();
                return null;
            }
            set
            {
                // Existing items not in the new array are disposed before the new ones are added,
                // so the caller must not keep using those elements.
                this.ProductImagesListEntity.ClearAndDispose(value);
                // The new items are appended in array order. List.AddRange throws
                // ArgumentNullException on a null array.
                this.imagesList.AddRange(value);
            }
        }
        /// <summary>
        /// Array covariance lets the ImagesListIdEntity array be returned as IImagesListIdEntity[].
        /// Storing an element of any other IImagesListIdEntity type into the returned array
        /// therefore throws ArrayTypeMismatchException.
        /// </summary>
        IImagesListIdEntity[] Ox.CommonApplicationServices.Contracts.IProductEntity.ImagesList
        {
            get 
            {
                // Goes through the public ImagesList, so interface callers also get a fresh array
                // on each read and null when no list was built.
                return this.ImagesList;
            }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.StrikethroughPrice
        {
            get { return this.StrikethroughPrice; }
            set { this.StrikethroughPrice = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.StrikethroughPrice1
        {
            get { return this.StrikethroughPrice1; }
            set { this.StrikethroughPrice1 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.StrikethroughPrice2
        {
            get { return this.StrikethroughPrice2; }
            set { this.StrikethroughPrice2 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.StrikethroughPrice3
        {
            get { return this.StrikethroughPrice3; }
            set { this.StrikethroughPrice3 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.StrikethroughPrice4
        {
            get { return this.StrikethroughPrice4; }
            set { this.StrikethroughPrice4 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.StrikethroughPrice5
        {
            get { return this.StrikethroughPrice5; }
            set { this.StrikethroughPrice5 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.StrikethroughPrice6
        {
            get { return this.StrikethroughPrice6; }
            set { this.StrikethroughPrice6 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.StrikethroughPrice7
        {
            get { return this.StrikethroughPrice7; }
            set { this.StrikethroughPrice7 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.StrikethroughPrice8
        {
            get { return this.StrikethroughPrice8; }
            set { this.StrikethroughPrice8 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity Ox.CommonApplicationServices.Contracts.IProductEntity.StrikethroughPrice9
        {
            get { return this.StrikethroughPrice9; }
            set { this.StrikethroughPrice9 = (PriceVATModeEntity)value; }
        }

        /// <summary>
        /// The discount-rule setters cast to DiscountRuleIdEntity the same way the price setters
        /// cast to PriceVATModeEntity.
        /// </summary>
        IDiscountRuleIdEntity Ox.CommonApplicationServices.Contracts.IProductEntity.DiscountRuleId
        {
            get { return this.DiscountRuleId; }
            set { this.DiscountRuleId = (DiscountRuleIdEntity)value; }
        }

        IDiscountRuleIdEntity Ox.CommonApplicationServices.Contracts.IProductEntity.DiscountRuleId1
        {
            get { return this.DiscountRuleId1; }
            set { this.DiscountRuleId1 = (DiscountRuleIdEntity)value; }
        }

        IDiscountRuleIdEntity Ox.CommonApplicationServices.Contracts.IProductEntity.DiscountRuleId2
        {
            get { return this.DiscountRuleId2; }
            set { this.DiscountRuleId2 = (DiscountRuleIdEntity)value; }
        }

        IDiscountRuleIdEntity Ox.CommonApplicationServices.Contracts.IProductEntity.DiscountRuleId3
        {
            get { return this.DiscountRuleId3; }
            set { this.DiscountRuleId3 = (DiscountRuleIdEntity)value; }
        }

        IDiscountRuleIdEntity Ox.CommonApplicationServices.Contracts.IProductEntity.DiscountRuleId4
        {
            get { return this.DiscountRuleId4; }
            set { this.DiscountRuleId4 = (DiscountRuleIdEntity)value; }
        }

        IDiscountRuleIdEntity Ox.CommonApplicationServices.Contracts.IProductEntity.DiscountRuleId5
        {
            get { return this.DiscountRuleId5; }
            set { this.DiscountRuleId5 = (DiscountRuleIdEntity)value; }
        }

        IDiscountRuleIdEntity Ox.CommonApplicationServices.Contracts.IProductEntity.DiscountRuleId6
        {
            get { return this.DiscountRuleId6; }
            set { this.DiscountRuleId6 = (DiscountRuleIdEntity)value; }
        }

        IDiscountRuleIdEntity Ox.CommonApplicationServices.Contracts.IProductEntity.DiscountRuleId7
        {
            get { return this.DiscountRuleId7; }
            set { this.DiscountRuleId7 = (DiscountRuleIdEntity)value; }
        }

        IDiscountRuleIdEntity Ox.CommonApplicationServices.Contracts.IProductEntity.DiscountRuleId8
        {
            get { return this.DiscountRuleId8; }
            set { this.DiscountRuleId8 = (DiscountRuleIdEntity)value; }
        }

        IDiscountRuleIdEntity Ox.CommonApplicationServices.Contracts.IProductEntity.DiscountRuleId9
        {
            get { return this.DiscountRuleId9; }
            set { this.DiscountRuleId9 = (DiscountRuleIdEntity)value; }
        }
        #endregion

        #region ICloneable Members

        /// <summary>
        /// Makes a shallow copy. MemberwiseClone copies every field, so both products share the
        /// same price, quantity, category, brand and discount-rule objects, and a Merge or edit
        /// through one changes the other.
        /// </summary>
        public object Clone()
        {
            ProductEntity newEntity = (ProductEntity)this.MemberwiseClone();
            // The image list itself is new, so adding or removing slots on the clone leaves the
            // original unchanged. The slot objects are still shared, though, so disposing either
            // product passes those same objects to DisposeAll.
            if (this.imagesList != null)
                newEntity.imagesList = new List<ImagesListIdEntity>(this.imagesList);
            return newEntity;
        }

        #endregion
    }
}
