/*
 * Carries one quotation line: item identity, quantity, prices, tax and discount figures, attribute
 * and option name/value pairs, image URLs and its bundled items, all as plain properties for XML
 * serialization and for the IQuotationDetailEntity interface. The bundled items live in a list
 * that the constructor creates and that this entity owns. The array setter passes the held list
 * and the incoming items to CollectionUtils.ClearAndDispose, then appends the incoming items.
 * Disposing the entity hands every item still held to CollectionUtils.DisposeAll before the base
 * class disposes itself.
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
    /// Each scalar property except PdtOptID carries a ServicePropertyInfos Order, numbered 1 to 29
    /// in declaration order with no gaps. PdtOptID is marked with IgnoreServicePropertyInfos
    /// instead.
    /// </summary>
    [Serializable]
    [ProviderMemberNameEntity(typeof (ResourceMemberNameEntity))]
    [XmlRoot("QuotationItem")]
    public class QuotationDetailEntity : ValnetiaEntity, IQuotationDetailEntity
    {
        #region attributes

        /// <summary>
        /// Nullable value fields let an unset value stay null, which is distinct from zero or
        /// false.
        /// </summary>
        private int? itemOxID;
        private string itemSKU;
        private string itemSKUOriginal;
        private string itemName;
        private int? quantity;
        private double? grossPrice;
        private double? grossAmount;
        private double? taxRate;
        private double? discountRate;
        private double? netPrice;
        private double? netAmount;
        private double? vATAmount;
        private double? ecotaxValueTaxIncl;
        private string attribute1Name;
        private string attribute1Value;
        private string attribute2Name;
        private string attribute2Value;
        private string attributeTextName;
        private string attributeTextValue;
        private string discountCoupon;
        private int? pdtOptID;
        private string itemMainImageUrl;
        private string itemThumbnailImageUrl;
        private string option1Name;
        private string option1Value;
        private string option2Name;
        private string option2Value;
        private string option3Name;
        private string option3Value;
        private bool? offered;
        /// <summary>
        /// The list is created once in the constructor. Only the QuotationDetailBundledItems setter
        /// changes its contents, and it is handed to DisposeAll when this entity is disposed.
        /// </summary>
        private List<QuotationDetailBundledItemEntity> quotationDetailBundleItems;

        #endregion

        #region double/simple types

        /// <summary>
        /// PdtOptID is excluded from the service property infos. It is still a public read/write
        /// property, so XmlSerializer still writes and reads it.
        /// </summary>
        [IgnoreServicePropertyInfos]
        public int? PdtOptID
        {
            get { return pdtOptID; }
            set { pdtOptID = value; }
        }

        [ServicePropertyInfos(Order = 1)]
        public int? ItemOxID
        {
            get { return itemOxID; }
            set { itemOxID = value; }
        }

        [ServicePropertyInfos(Order = 2)]
        public string ItemSKU
        {
            get { return itemSKU; }
            set { itemSKU = value; }
        }

        [ServicePropertyInfos(Order = 3)]
        public string ItemSKUOriginal
        {
            get { return itemSKUOriginal; }
            set { itemSKUOriginal = value; }
        }

        [ServicePropertyInfos(Order = 4)]
        public string ItemName
        {
            get { return itemName; }
            set { itemName = value; }
        }

        [ServicePropertyInfos(Order = 5)]
        public int? Quantity
        {
            get { return quantity; }
            set { quantity = value; }
        }

        /// <summary>
        /// The price, amount, tax and discount values are stored as given. Nothing in this class
        /// derives GrossAmount, NetAmount or VATAmount from prices, rates or Quantity, so callers
        /// must keep them consistent.
        /// </summary>
        [ServicePropertyInfos(Order = 6)]
        public double? GrossPrice
        {
            get { return grossPrice; }
            set { grossPrice = value; }
        }

        [ServicePropertyInfos(Order = 7)]
        public double? GrossAmount
        {
            get { return grossAmount; }
            set { grossAmount = value; }
        }

        [ServicePropertyInfos(Order = 8)]
        public double? TaxRate
        {
            get { return taxRate; }
            set { taxRate = value; }
        }

        [ServicePropertyInfos(Order = 9)]
        public double? DiscountRate
        {
            get { return discountRate; }
            set { discountRate = value; }
        }

        [ServicePropertyInfos(Order = 10)]
        public double? NetPrice
        {
            get { return netPrice; }
            set { netPrice = value; }
        }

        [ServicePropertyInfos(Order = 11)]
        public double? NetAmount
        {
            get { return netAmount; }
            set { netAmount = value; }
        }

        [ServicePropertyInfos(Order = 12)]
        public double? VATAmount
        {
            get { return vATAmount; }
            set { vATAmount = value; }
        }

        [ServicePropertyInfos(Order = 13)]
        public double? EcoTaxValueTaxIncl
        {
            get { return ecotaxValueTaxIncl; }
            set { ecotaxValueTaxIncl = value; }
        }

        [ServicePropertyInfos(Order = 14)]
        public string DiscountCoupon
        {
            get { return discountCoupon; }
            set { discountCoupon = value; }
        }

        [ServicePropertyInfos(Order = 15)]
        public string Attribute1Name
        {
            get { return attribute1Name; }
            set { attribute1Name = value; }
        }

        [ServicePropertyInfos(Order = 16)]
        public string Attribute1Value
        {
            get { return attribute1Value; }
            set { attribute1Value = value; }
        }

        [ServicePropertyInfos(Order = 17)]
        public string Attribute2Name
        {
            get { return attribute2Name; }
            set { attribute2Name = value; }
        }

        [ServicePropertyInfos(Order = 18)]
        public string Attribute2Value
        {
            get { return attribute2Value; }
            set { attribute2Value = value; }
        }

        [ServicePropertyInfos(Order = 19)]
        public string AttributeTextName
        {
            get { return attributeTextName; }
            set { attributeTextName = value; }
        }

        [ServicePropertyInfos(Order = 20)]
        public string AttributeTextValue
        {
            get { return attributeTextValue; }
            set { attributeTextValue = value; }
        }

        [ServicePropertyInfos(Order = 21)]
        public string ItemMainImageUrl
        {
            get { return itemMainImageUrl; }
            set { itemMainImageUrl = value; }
        }

        [ServicePropertyInfos(Order = 22)]
        public string ItemThumbnailImageUrl
        {
            get { return itemThumbnailImageUrl; }
            set { itemThumbnailImageUrl = value; }
        }

        [ServicePropertyInfos(Order = 23)]
        public string Option1Name
        {
            get { return option1Name; }
            set { option1Name = value; }
        }

        [ServicePropertyInfos(Order = 24)]
        public string Option1Value
        {
            get { return option1Value; }
            set { option1Value = value; }
        }

        [ServicePropertyInfos(Order = 25)]
        public string Option2Name
        {
            get { return option2Name; }
            set { option2Name = value; }
        }

        [ServicePropertyInfos(Order = 26)]
        public string Option2Value
        {
            get { return option2Value; }
            set { option2Value = value; }
        }

        [ServicePropertyInfos(Order = 27)]
        public string Option3Name
        {
            get { return option3Name; }
            set { option3Name = value; }
        }

        [ServicePropertyInfos(Order = 28)]
        public string Option3Value
        {
            get { return option3Value; }
            set { option3Value = value; }
        }

        /// <summary>
        /// Offered has three states: true, false, or null when it has not been set.
        /// </summary>
        [ServicePropertyInfos(Order = 29)]
        public bool? Offered
        {
            get { return offered; }
            set { offered = value; }
        }

        #endregion

        #region double object

        #region ctor

        /// <summary>
        /// Creating the list here means the getter, the setter and the interface property never
        /// work on a null list.
        /// </summary>
        internal QuotationDetailEntity()
        {
            quotationDetailBundleItems = new List<QuotationDetailBundledItemEntity>();
        }

        #endregion

        [XmlArray("BundledItems")]
        [XmlArrayItem("BundledItem")]
        public QuotationDetailBundledItemEntity[] QuotationDetailBundledItems
        {
            // Each read returns a fresh array. Changing an element slot in that array does not add
            // items to or remove items from the owned list.
            get { return quotationDetailBundleItems.ToArray(); }
            set
            {
                // Disposes the current bundled items that are not kept in the new set before
                // replacing them, because this entity owns them and disposes whatever it holds on
                // its own disposal; entities left out of the new set would otherwise never be disposed.
                CollectionUtils.ClearAndDispose<QuotationDetailBundledItemEntity>(quotationDetailBundleItems, value);
                // The incoming items are appended in their given order, so a later read of the
                // getter returns them in that same order.
                quotationDetailBundleItems.AddRange(value);
            }
        }

        /// <summary>
        /// This returns the concrete array typed as the interface array through array covariance.
        /// Writing an IQuotationDetailBundledItemEntity of another class into it throws
        /// ArrayTypeMismatchException.
        /// </summary>
        IQuotationDetailBundledItemEntity[] IQuotationDetailEntity.QuotationDetailBundledItems
        {
            get { return QuotationDetailBundledItems; }
        }

        #endregion

        /// <summary>
        /// Disposes the owned bundled items first and the base entity last.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                // The null check keeps DisposeAll from ever receiving a null list.
                if (quotationDetailBundleItems != null)
                {
                    CollectionUtils.DisposeAll<QuotationDetailBundledItemEntity>(quotationDetailBundleItems);
                }
            }
            finally
            {
                // Running base disposal in finally means it still happens when disposing a bundled
                // item throws; that exception then propagates after the base cleanup.
                base.ExpliciteDispose();
            }
        }
    }
}
