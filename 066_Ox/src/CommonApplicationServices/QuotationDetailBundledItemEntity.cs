using System;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Represents an quotation Detail Bundled Item Entity.
    /// </summary>
    [System.Serializable]
    [XmlRoot("QuotationDetailBundledItems")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class QuotationDetailBundledItemEntity : ValnetiaEntity, IQuotationDetailBundledItemEntity
    {
        #region Private Attributes

        /// <summary>
        /// Every field is nullable, so null means "not given" rather than zero or false.
        /// </summary>
        private int? itemOxID;
        private string itemSKU;
        private string itemName;
        private int? quantity;
        /// <summary>
        /// Gross price is stored as given, with no sign or range check here.
        /// </summary>
        private double? grossPrice;
        private string itemMainImageUrl;
        private string itemThumbnailImageUrl;
        /// <summary>
        /// Up to three name and value pairs; a name and its value go together by number.
        /// </summary>
        private string option1Name;
        private string option1Value;
        private string option2Name;
        private string option2Value;
        private string option3Name;
        private string option3Value;
        /// <summary>
        /// Null leaves unsaid whether the item comes free with the product; false says it does not.
        /// </summary>
        private bool? offered;
        #endregion
        #region Public Properties

        /// <summary>
        /// Get or set the Item's ID.
        /// </summary>
        public int? ItemOxID
        {
            get { return itemOxID; }
            set { itemOxID = value; }
        }

        /// <summary>
        /// Get or set the Item's SKU.
        /// </summary>
        public string ItemSKU
        {
            get { return itemSKU; }
            set { itemSKU = value; }
        }

        /// <summary>
        /// Get or set the Item's name.
        /// </summary>
        public string ItemName
        {
            get { return itemName; }
            set { itemName = value; }
        }

        /// <summary>
        /// Get or set the Quantity.
        /// </summary>
        public int? Quantity
        {
            get { return quantity; }
            set { quantity = value; }
        }
        
        /// <summary>
        /// Get or set the Gross price.
        /// </summary>
        public double? GrossPrice
        {
            get { return grossPrice; }
            set { grossPrice = value; }
        }

        /// <summary>
        /// Get or set the Item's main image URL.
        /// </summary>
        public string ItemMainImageUrl
        {
            get { return itemMainImageUrl; }
            set { itemMainImageUrl = value; }
        }

        /// <summary>
        /// Get or set the Item's thumbnail image URL.
        /// </summary>
        public string ItemThumbnailImageUrl
        {
            get { return itemThumbnailImageUrl; }
            set { itemThumbnailImageUrl = value; }
        }

        /// <summary>
        /// Get or set the name of the first Bundled Item option.
        /// </summary>
        public string Option1Name
        {
            get { return option1Name; }
            set { option1Name = value; }
        }
        /// <summary>
        /// Get or set the value of the first Bundled Item option.
        /// </summary>
        public string Option1Value
        {
            get { return option1Value; }
            set { option1Value = value; }
        }

        /// <summary>
        /// Get or set the name of the second Bundled Item option.
        /// </summary>
        public string Option2Name
        {
            get { return option2Name; }
            set { option2Name = value; }
        }
        /// <summary>
        /// Get or set the value of the second Bundled Item option.
        /// </summary>
        public string Option2Value
        {
            get { return option2Value; }
            set { option2Value = value; }
        }

        /// <summary>
        /// Get or set the name of the third Bundled Item option.
        /// </summary>
        public string Option3Name
        {
            get { return option3Name; }
            set { option3Name = value; }
        }
        /// <summary>
        /// Get or set the value of the third Bundled Item option.
        /// </summary>
        public string Option3Value
        {
            get { return option3Value; }
            set { option3Value = value; }
        }

        /// <summary>
        /// Get or set true if this Bundled Item is Offered when the Product is Ordered.
        /// </summary>
        public bool? Offered
        {
            get { return offered; }
            set { offered = value; }
        }

        #endregion

        #region Constructors

        /// <summary>
        /// Internal so that instances come from this assembly or the serializer.
        /// </summary>
        internal QuotationDetailBundledItemEntity()
        { }

        #endregion

    }
}
