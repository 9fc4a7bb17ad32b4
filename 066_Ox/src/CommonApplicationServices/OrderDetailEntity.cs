using System;
using System.Collections.Generic;
using System.Linq;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Class OrderDetailEntity.
    /// </summary>
    [Serializable]
    [XmlRoot("OrderItem")]
    [Ox.Sys.JalsaLio.Entity.ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class OrderDetailEntity : ValnetiaEntity, IOrderDetailEntity
    {
        /// <pdm.element />
        private List<OrderDetailBundledItemEntity> orderDetailBundleItems;

        /// <summary>
        /// Bundled items are disposed inside try so that base disposal still runs if one of them
        /// throws.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                // The list is set in the constructor; this check guards disposal in case it was
                // never assigned.
                if (orderDetailBundleItems != null)
                {
                    orderDetailBundleItems.DisposeAll();
                }
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }


        /// <summary>
        /// Gets or sets the PDT optional ID.
        /// </summary>
        /// <value>The PDT optional ID.</value>
        [IgnoreServicePropertyInfos]
        public int? PdtOptID { get; set; }


        /// <pdm.element />
        private int? itemOxID;

        /// <pdm.element />
        private string itemSKU;

        /// <pdm.element />
        private string itemSKUOriginal;

        /// <pdm.element />
        private string itemName;

        /// <pdm.element />
        private int? quantity;

        /// <pdm.element />
        private double? grossPrice;

        /// <pdm.element />
        private double? grossAmount;

        /// <pdm.element />
        private double? taxRate;

        /// <pdm.element />
        private double? discountRate;

        /// <pdm.element />
        private double? netPrice;

        /// <pdm.element />
        private double? netAmount;

        /// <pdm.element />
        private double? vATAmount;

        /// <pdm.element />
        private double? ecotaxValueTaxIncl;

        /// <pdm.element />
        private string discountCoupon;

        /// <pdm.element />
        private string attribute1Name;

        /// <pdm.element />
        private string attribute1Value;

        /// <pdm.element />
        private string attribute2Name;

        /// <pdm.element />
        private string attribute2Value;

        /// <pdm.element />
        private string attributeTextName;

        /// <pdm.element />
        private string attributeTextValue;


        /// <pdm.element />
        private string itemMainImageUrl;

        /// <pdm.element />
        private string itemThumbnailImageUrl;


        /// <pdm.element />
        private string option1Name;

        /// <pdm.element />
        private string option1Value;

        /// <pdm.element />
        private string option2Name;

        /// <pdm.element />
        private string option2Value;

        /// <pdm.element />
        private string option3Name;

        /// <pdm.element />
        private string option3Value;


        /// <pdm.element />
        private bool? offered;

        /// <summary>
        /// Gets or sets the item ID.
        /// </summary>
        /// <value>The item ID.</value>
        [ServicePropertyInfos(Order = 1)]
        public int? ItemOxID
        {
            get { return itemOxID; }
            set { itemOxID = value; }
        }

        /// <summary>
        /// Gets or sets the item SKU.
        /// </summary>
        /// <value>The item SKU.</value>
        [ServicePropertyInfos(Order = 2)]
        public string ItemSKU
        {
            get { return itemSKU; }
            set { itemSKU = value; }
        }

        /// <summary>
        /// Gets or sets the original item SKU.
        /// </summary>
        /// <value>The original item SKU.</value>
        [ServicePropertyInfos(Order = 3)]
        public string ItemSKUOriginal
        {
            get { return itemSKUOriginal; }
            set { itemSKUOriginal = value; }
        }

        /// <summary>
        /// Gets or sets the name of the item.
        /// </summary>
        /// <value>The name of the item.</value>
        [ServicePropertyInfos(Order = 4)]
        public string ItemName
        {
            get { return itemName; }
            set { itemName = value; }
        }

        /// <summary>
        /// Gets or sets the quantity.
        /// </summary>
        /// <value>The quantity.</value>
        [ServicePropertyInfos(Order = 5)]
        public int? Quantity
        {
            get { return quantity; }
            set { quantity = value; }
        }

        /// <summary>
        /// Gets or sets the gross price.
        /// </summary>
        /// <value>The gross price.</value>
        [ServicePropertyInfos(Order = 6)]
        public double? GrossPrice
        {
            get { return grossPrice; }
            set { grossPrice = value; }
        }

        /// <summary>
        /// Gets or sets the gross amount.
        /// </summary>
        /// <value>The gross amount.</value>
        [ServicePropertyInfos(Order = 7)]
        public double? GrossAmount
        {
            get { return grossAmount; }
            set { grossAmount = value; }
        }

        /// <summary>
        /// Gets or sets the tax rate.
        /// </summary>
        /// <value>The tax rate.</value>
        [ServicePropertyInfos(Order = 8)]
        public double? TaxRate
        {
            get { return taxRate; }
            set { taxRate = value; }
        }

        /// <summary>
        /// Gets or sets the discount rate.
        /// </summary>
        /// <value>The discount rate.</value>
        [ServicePropertyInfos(Order = 9)]
        public double? DiscountRate
        {
            get { return discountRate; }
            set { discountRate = value; }
        }

        /// <summary>
        /// Gets or sets the net price.
        /// </summary>
        /// <value>The net price.</value>
        [ServicePropertyInfos(Order = 10)]
        public double? NetPrice
        {
            get { return netPrice; }
            set { netPrice = value; }
        }

        /// <summary>
        /// Gets or sets the net amount.
        /// </summary>
        /// <value>The net amount.</value>
        [ServicePropertyInfos(Order = 11)]
        public double? NetAmount
        {
            get { return netAmount; }
            set { netAmount = value; }
        }

        /// <summary>
        /// Gets or sets the NVAT amount.
        /// </summary>
        /// <value>The NVAT amount.</value>
        [ServicePropertyInfos(Order = 12)]
        public double? VATAmount
        {
            get { return vATAmount; }
            set { vATAmount = value; }
        }

        /// <summary>
        /// Gets or sets the ecotax value tax incl.
        /// </summary>
        /// <value>The ecotax value tax incl.</value>
        [ServicePropertyInfos(Order = 13)]
        public double? EcoTaxValueTaxIncl
        {
            get { return ecotaxValueTaxIncl; }
            set { ecotaxValueTaxIncl = value; }
        }

        /// <summary>
        /// Gets or sets the discount coupon.
        /// </summary>
        /// <value>The discount coupon.</value>
        [ServicePropertyInfos(Order = 14)]
        public string DiscountCoupon
        {
            get { return discountCoupon; }
            set { discountCoupon = value; }
        }

        /// <summary>
        /// Gets or sets the first attribute name.
        /// </summary>
        /// <value>The first attribute name.</value>
        [ServicePropertyInfos(Order = 15)]
        public string Attribute1Name
        {
            get { return attribute1Name; }
            set { attribute1Name = value; }
        }

        /// <summary>
        /// Gets or sets the first attribute value.
        /// </summary>
        /// <value>The first attribute value.</value>
        [ServicePropertyInfos(Order = 16)]
        public string Attribute1Value
        {
            get { return attribute1Value; }
            set { attribute1Value = value; }
        }

        /// <summary>
        /// Gets or sets the second attribute name.
        /// </summary>
        /// <value>The second attribute name.</value>
        [ServicePropertyInfos(Order = 17)]
        public string Attribute2Name
        {
            get { return attribute2Name; }
            set { attribute2Name = value; }
        }

        /// <summary>
        /// Gets or sets the second attribute value.
        /// </summary>
        /// <value>The second attribute value.</value>
        [ServicePropertyInfos(Order = 18)]
        public string Attribute2Value
        {
            get { return attribute2Value; }
            set { attribute2Value = value; }
        }

        /// <summary>
        /// Gets or sets the text attribute name.
        /// </summary>
        /// <value>The text attribute name.</value>
        [ServicePropertyInfos(Order = 19)]
        public string AttributeTextName
        {
            get { return attributeTextName; }
            set { attributeTextName = value; }
        }

        /// <summary>
        /// Gets or sets the text attribute value.
        /// </summary>
        /// <value>The text attribute value.</value>
        [ServicePropertyInfos(Order = 20)]
        public string AttributeTextValue
        {
            get { return attributeTextValue; }
            set { attributeTextValue = value; }
        }

        /// <summary>
        /// Gets or sets the main image URL.
        /// </summary>
        /// <value>The main image URL.</value>
        [ServicePropertyInfos(Order = 21)]
        public string ItemMainImageUrl
        {
            get { return itemMainImageUrl; }
            set { itemMainImageUrl = value; }
        }

        /// <summary>
        /// Gets or sets the thumbnail image URL.
        /// </summary>
        /// <value>The thumbnail image URL.</value>
        [ServicePropertyInfos(Order = 22)]
        public string ItemThumbnailImageUrl
        {
            get { return itemThumbnailImageUrl; }
            set { itemThumbnailImageUrl = value; }
        }

        /// <summary>
        /// Gets or sets the first option name.
        /// </summary>
        /// <value>The first option name.</value>
        [ServicePropertyInfos(Order = 23)]
        public string Option1Name
        {
            get { return option1Name; }
            set { option1Name = value; }
        }

        /// <summary>
        /// Gets or sets the first option value.
        /// </summary>
        /// <value>The first option value.</value>
        [ServicePropertyInfos(Order = 24)]
        public string Option1Value
        {
            get { return option1Value; }
            set { option1Value = value; }
        }

        /// <summary>
        /// Gets or sets the second option name.
        /// </summary>
        /// <value>The second option name.</value>
        [ServicePropertyInfos(Order = 25)]
        public string Option2Name
        {
            get { return option2Name; }
            set { option2Name = value; }
        }

        /// <summary>
        /// Gets or sets the second option value.
        /// </summary>
        /// <value>The second option value.</value>
        [ServicePropertyInfos(Order = 26)]
        public string Option2Value
        {
            get { return option2Value; }
            set { option2Value = value; }
        }

        /// <summary>
        /// Gets or sets the third option name.
        /// </summary>
        /// <value>The third option name.</value>
        [ServicePropertyInfos(Order = 27)]
        public string Option3Name
        {
            get { return option3Name; }
            set { option3Name = value; }
        }

        /// <summary>
        /// Gets or sets the third option value.
        /// </summary>
        /// <value>The third option value.</value>
        [ServicePropertyInfos(Order = 28)]
        public string Option3Value
        {
            get { return option3Value; }
            set { option3Value = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether this <see cref="OrderDetailEntity"/> is offered.
        /// </summary>
        /// <value><c>true</c> if offered; otherwise, <c>false</c>.</value>
        [ServicePropertyInfos(Order = 29)]
        public bool? Offered
        {
            get { return offered; }
            set { offered = value; }
        }

        /// <summary>
        /// Prevents a default instance of the OrderDetailEntity class from being created.
        /// </summary>
        internal OrderDetailEntity()
            : base()
        {
            // Created here so the bundled items accessor never sees null, even when the XML has no
            // BundledItems element.
            orderDetailBundleItems = new List<OrderDetailBundledItemEntity>();
        }

        /// <summary>
        /// Gets the OrderDetailBundledItems .
        /// </summary>
        /// <value>The OrderDetailBundledItems .</value>
        /// <pdm.item name="Bundled Items" xpath="OrderItem/BundledItems/BundledItem" path="/OrderItem/BundledItems/BundledItem"/>
        /// <pdm.target update="Object"/>
        [XmlArray("BundledItems")]
        [XmlArrayItem("BundledItem")]
        public OrderDetailBundledItemEntity[] OrderDetailBundledItems
        {
            get
            {
                // Returns a copy; changes to the array do not reach the entity.
                return orderDetailBundleItems.ToArray();
            }
            set
            {
                // Old bundled items that are not in the new value are disposed before the new ones
                // are added, so earlier references to them must not be used afterwards. A null
                // value makes AddRange throw after the clear.
                orderDetailBundleItems.Where(i => value == null || !value.Contains(i)).ToList().DisposeAll();
                orderDetailBundleItems.Clear();
                orderDetailBundleItems.AddRange(value);
            }
        }

        /// <summary>
        /// Explicit interface member; the interface name lacks the "d" in "Bundled", so both
        /// spellings must stay as they are.
        /// </summary>
        IOrderDetailBundledItemEntity[] IOrderDetailEntity.OrderDetailBundleItems
        {
            get { return OrderDetailBundledItems; }
        }

    }
}
