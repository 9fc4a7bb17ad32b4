using System;
using System.Xml.Serialization;

using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Handle order items
    /// </summary>
    [Serializable()]
    [XmlRoot("OrderItem")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class OrderItemBO : BaseEntity, IOrderItemBO
    {
        #region PRIVATE MEMBERS
        /// <summary>
        /// Nullable prices and rates let "not sent" be told apart from zero in the XML exchange.
        /// </summary>
        private string code;
        private string name;
        private string languageISOCode;
        private int quantity;
        /// <summary>
        /// With no set, the nullable fields stay null, unlike quantity, which defaults to 0.
        /// </summary>
        private double? unitPriceVATIncluded;
        private double? unitPriceVATExcluded;
        private double? taxRate;
        private double? discountRate;
        private double? ecotaxValueTaxIncluded;
        /// <summary>
        /// Excluded from XML by XmlIgnore below, so it never travels over the wire and is 0 after
        /// deserialization.
        /// </summary>
        private int valnetiaId;
        private int stockID;
        private int? parentID;
        private string pdtOptDesc;
        private int? weight;
        #endregion
        #region PUBLIC MEMBERS
        /// <summary>
        /// Returns or sets the weight of the product. The weight is associated with the designed oder.
        /// </summary>
        /// <value>The weight of the product.</value>
        public int? Weight
        {
            get { return this.weight; }
            set { this.weight = value; }
        }
        /// <summary>
        /// Extra informations about the ordered product
        /// </summary>
        public string PdtOptDesc
        {
            get { return this.pdtOptDesc; }
            set { this.pdtOptDesc = value; }
        }
        /// <summary>
        /// ID of the parent item in the shopping cart (0 if not)
        /// </summary>
        public int? ParentID
        {
            get { return this.parentID; }
            set { this.parentID = value; }
        }
        /// <summary>
        /// Internal - Item unique identifier
        /// </summary>
        [XmlIgnore()]
        public int ValnetiaId
        {
            get { return this.valnetiaId; }
            set { this.valnetiaId = value; }
        }
        /// <summary>
        /// Internal - Stock Iitem unique local identifier
        /// </summary>
        [XmlIgnore()]
        public int StockID
        {
            get { return this.stockID; }
            set { this.stockID = value; }
        }
        /// <summary>
        /// Unique product code
        /// </summary>
        public string Code
        {
            get { return code; }
            set { code = value; }
        }
        /// <summary>
        /// Iso code for the languag used for this order item
        /// </summary>
        public string ProductLanguageISOCode
        {
            get { return languageISOCode; }
            set { languageISOCode = value; }
        }
        /// <summary>
        /// Name of the product
        /// </summary>
        public string Name
        {
            get { return name; }
            set { name = value; }
        }
        /// <summary>
        /// Quantity of the product
        /// </summary>
        public int Quantity
        {
            get { return quantity; }
            set { quantity = value; }
        }
        public double? UnitPriceVATIncluded
        {
            get { return unitPriceVATIncluded; }
            set { unitPriceVATIncluded = value; }
        }
        /// <summary>
        /// Returns or sets the applicable tax rate.
        /// </summary>
        /// <value>The applicable tax rate.</value>
        public double? TaxRate
        {
            get { return taxRate; }
            set { taxRate = value; }
        }
        public double? DiscountRate
        {
            get { return discountRate; }
            set { discountRate = value; }
        }
        public double? EcoTaxValueTaxIncluded
        {
            get { return ecotaxValueTaxIncluded; }
            set { ecotaxValueTaxIncluded = value; }
        }
        #endregion
        #region CONSTRUCTORS


        /// <summary>
        /// Internal constructor; XmlSerializer can still use it because a parameterless constructor
        /// need not be public for it.
        /// </summary>
        internal OrderItemBO()
        {
        }


        #endregion
        #region PRIVATE METHODS
        #endregion

        #region IS2BO_Ext Membres

        public double? UnitPriceVATExcluded
        {
            get { return unitPriceVATExcluded; }
            set { unitPriceVATExcluded = value; }
        }

        #endregion
    }
}
