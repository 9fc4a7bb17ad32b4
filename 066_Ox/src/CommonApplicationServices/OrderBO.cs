using System;
using System.Collections.Generic;
using System.Xml.Serialization;

using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Represent an order when you want to create it.
    /// </summary>
    [Serializable()]
    [System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [XmlRoot("OrderAdd")]
    [ServiceValidator(typeof(OrderBOValidator))]
    public class OrderBO : BaseEntity, IOrderBO
    {

        #region PRIVATE MEMBERS
        /// <summary>
        /// Date is a non-nullable DateTime, so an unset order date is DateTime.MinValue rather than
        /// absent.
        /// </summary>
        private DateTime date;
        private string email;
        private ContactBO billingContact;
        private ContactBO shippingContact;
        private string vATNumber;
        private string fiscalCode;
        private string cellPhone;
        private string fax;
        private double? globalDiscountRate;
        private string shippingMethodName;
        private double? shippingPriceVATIncluded;
        private double? shippingPriceVATExcluded;
        private double? shippingTaxRate;
        private string shippingInfo;
        private string specialInstructions;
        private bool? vATExcludedComputingMode;
        private bool? addEcoTaxToPrice;
        private Int16? orderStatusCode;
        private string paymentMethodName;
        private string languageISOCode;
        private string sourceOrderId;
        private string currencyISOCode;
        private double? grandTotalVATIncluded;
        private bool? applyLoyaltyProgram;
        private byte? sourceTypeId;
        /// <summary>
        /// The item list is owned by the order, created in the constructor, and freed on dispose;
        /// it is therefore never null while the order is alive.
        /// </summary>
        private PRISATROInterfaceList<OrderItemBO, IOrderItemBO> orderItemsBO;
        #endregion
        #region FINALIZER
        /// <summary>
        /// Items and both contacts are released before the base dispose. The base call sits in
        /// finally so it runs even if one release throws.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                ClassUtils.FreeAndNull(ref this.orderItemsBO);
                ClassUtils.FreeAndNull(ref this.billingContact);
                ClassUtils.FreeAndNull(ref this.shippingContact);
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }
        #endregion
        #region CONSTRUCTORS
        /// <summary>
        /// Constructor.
        /// </summary>
        public OrderBO()
        {
            // Created eagerly so that OrderItemBOArray and AddOrderItem can assume a non-null
            // list.
            this.orderItemsBO = new PRISATROInterfaceList<OrderItemBO, IOrderItemBO>();
        }
        #endregion
        #region PUBLIC METHODS
        /// <summary>
        /// The currency ISO Code you choosed for this order. If na order detail return null, so please verify if null before using.
        /// </summary>
        public string CurrencyISOCode
        {
            get { return this.currencyISOCode; }
            set { this.currencyISOCode = value; }
        }
        /// <summary>
        /// Client Email if exists
        /// </summary>
        public string Email
        {
            get { return email; }
            set { email = value; }
        }
        /// <summary>
        /// Order Creation Date
        /// </summary>
        public DateTime Date
        {
            get { return date; }
            set { date = value; }
        }
        /// <summary>
        /// External order ID reference
        /// </summary>
        public string SourceOrderId
        {
            get { return this.sourceOrderId; }
            set { this.sourceOrderId = value; }
        }

        /// <summary>
        /// Order BillingContact
        /// </summary>
        [XmlElement(IsNullable = false)]
        public ContactBO BillingContact
        {
            get { return this.billingContact; }
            set
            {
                // The previous billing contact, if it is a different object, is freed before being
                // replaced; a contact that has been replaced must not be used afterwards.
                if (!ReferenceEquals(this.billingContact, value))
                {
                    ClassUtils.FreeAndNull(ref this.billingContact);
                }
                this.billingContact = value;
            }
        }
        /// <summary>
        /// Order ShippingContact
        /// </summary>
        [XmlElement(IsNullable = true)]
        public ContactBO ShippingContact
        {
            get { return this.shippingContact; }
            set
            {
                // The previous shipping contact, if it is a different object, is freed before being
                // replaced, the same ownership rule as for the billing contact.
                if (!ReferenceEquals(this.shippingContact, value))
                {
                    ClassUtils.FreeAndNull(ref this.shippingContact);
                }
                this.shippingContact = value;
            }
        }

        /// <summary>
        /// Cell Phone
        /// </summary>
        public string CellPhone
        {
            get { return cellPhone; }
            set { cellPhone = value; }
        }
        /// <summary>
        /// Fax number
        /// </summary>
        public string Fax
        {
            get { return fax; }
            set { fax = value; }
        }
        /// <summary>
        /// VAT Number
        /// </summary>
        public string VATNumber
        {
            get { return this.vATNumber; }
            set { this.vATNumber = value; }
        }
        /// <summary>
        /// Fiscal Code
        /// </summary>
        public string FiscalCode
        {
            get { return this.fiscalCode; }
            set { this.fiscalCode = value; }
        }
        /// <summary>
        /// Returns the global discount rate applied on the order.
        /// </summary>
        /// <value>The global discount rate applied on order.</value>
        public double? GlobalDiscountRate
        {
            get { return this.globalDiscountRate; }
            set { this.globalDiscountRate = value; }
        }
        /// <summary>
        /// Gets the shipping informations.
        /// </summary>
        /// <value>The shipping informations.</value>
        public string ShippingInfo
        {
            get { return this.shippingInfo; }
            set { this.shippingInfo = value; }
        }
        /// <summary>
        /// Returns or sets the shipping method name.
        /// </summary>
        /// <value>The name of the shipping method.</value>
        public string ShippingMethodName
        {
            get { return this.shippingMethodName; }
            set { this.shippingMethodName = value; }
        }

        /// <summary>
        /// Returns or sets the shipping price vat included.
        /// </summary>
        /// <value>The shipping price VAT included.</value>
        public double? ShippingPriceVATIncluded
        {
            get { return this.shippingPriceVATIncluded; }
            set { this.shippingPriceVATIncluded = value; }
        }
        /// <summary>
        /// Returns or sets the shipping price vat excluded.
        /// </summary>
        /// <value>The shipping price vat excluded.</value>
        public double? ShippingPriceVATExcluded
        {
            get { return this.shippingPriceVATExcluded; }
            set { this.shippingPriceVATExcluded = value; }
        }
        /// <summary>
        /// Returns or sets the shipping tax rate.
        /// </summary>
        /// <value>The shipping tax rate.</value>
        public double? ShippingTaxRate
        {
            get { return this.shippingTaxRate; }
            set { this.shippingTaxRate = value; }
        }
        /// <summary>
        /// Returns or sets the Order grand total price VAT included.
        /// </summary>
        /// <value>The Order grand total price VAT included.</value>
        public double? GrandTotalVATIncluded
        {
            get { return this.grandTotalVATIncluded; }
            set { this.grandTotalVATIncluded = value; }
        }
        /// <summary>
        /// Returns or sets the special instructions.
        /// </summary>
        /// <value>The special instructions.</value>
        public string SpecialInstructions
        {
            get { return this.specialInstructions; }
            set { this.specialInstructions = value; }
        }
        /// <summary>
        /// Returns or sets the name of the payment method.
        /// </summary>
        /// <value>The name of the payment method.</value>
        public string PaymentMethodName
        {
            get { return this.paymentMethodName; }
            set { this.paymentMethodName = value; }
        }
        /// <summary>
        /// Returns or sets the language ISO code.
        /// </summary>
        /// <value>The language ISO code.</value>
        public string LanguageISOCode
        {
            get { return this.languageISOCode; }
            set { this.languageISOCode = value; }
        }
        /// <summary>
        /// Returns or sets a bool value determining if the Order has to be computed in VAT excluded mode.
        /// </summary>
        public bool? ComputeOrderInVATExcludedMode
        {
            get { return this.vATExcludedComputingMode; }
            set { this.vATExcludedComputingMode = value; }
        }
        /// <summary>
        /// Returns or sets a bool value determining if the Order has to be computed with or without EO tax.
        /// </summary>
        public bool? AddEcoTaxToPrice
        {
            get { return this.addEcoTaxToPrice; }
            set { this.addEcoTaxToPrice = value; }
        }
        /// <summary>
        /// Returns or sets a bool value determining if the Order has to be computed with or without loyalty points.
        /// </summary>
        public bool? ApplyLoyaltyProgram
        {
            get { return this.applyLoyaltyProgram; }
            set { this.applyLoyaltyProgram = value; }
        }
        /// <summary>
        /// Returns the OrderItemBO array.
        /// </summary>
        /// <returns>The OrderItemBO array</returns>
        [XmlArray("OrderItemArray")]
        [XmlArrayItem("OrderItem")]
        [IgnoreServicePropertyInfosAttribute()]
        public OrderItemBO[] OrderItemBOArray
        {
            // Returns a fresh array on each get, so changing the array does not change the order;
            // use AddOrderItem for that.
            get { return this.orderItemsBO.ToArray(); }
            set
            {
                // Clear(true) empties the list before the new items are added, so a set replaces
                // every item rather than appending.
                this.orderItemsBO.Clear(true);
                // Items are added by reference; the order then owns them and frees them on
                // dispose.
                this.orderItemsBO.AddRange(value);
            }
        }

        #endregion

        #region IOrderBO Membres

        /// <summary>
        /// The interface view offers a get only; items are added through AddOrderItem.
        /// </summary>
        Contracts.IOrderItemBO[] Contracts.IOrderBO.OrderItemBOArray
        {
            get
            {
                return this.orderItemsBO.ToArrayIT();
            }
        }

        public void AddOrderItem(IOrderItemBO item)
        {
            // Accepts the interface type; the list's generic pair is OrderItemBO with
            // IOrderItemBO.
            this.orderItemsBO.Add(item);
        }

        #endregion

        #region IOrderBO Membres

        Contracts.IContactBO Contracts.IOrderBO.BillingContact
        {
            get
            {
                return this.billingContact;
            }
            set
            {
                // Uses the public setter so the old contact is freed; the cast throws if the value
                // is not a ContactBO.
                this.BillingContact = (ContactBO)value;
            }
        }

        Contracts.IContactBO Contracts.IOrderBO.ShippingContact
        {
            get
            {
                return this.shippingContact;
            }
            set
            {
                // Uses the public setter so the old contact is freed; the cast throws if the value
                // is not a ContactBO.
                this.ShippingContact = (ContactBO)value;
            }
        }

        /// <summary>
        /// Status code is a nullable Int16, so an unset status is null rather than 0.
        /// </summary>
        public Int16? OrderStatusCode
        {
            get
            {
                return this.orderStatusCode;
            }
            set
            {
                this.orderStatusCode = value;
            }
        }

        /// <summary>
        /// Returns or sets the order SourceTypeId
        /// </summary>
        public byte? SourceTypeId
        {
            get
            {
                return this.sourceTypeId;
            }
            set
            {
                this.sourceTypeId = value;
            }
        }

        #endregion
    }
}
