using System;
using System.Collections.Generic;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Sys.JalsaLio;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ObjectExtensions;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    #region Property

    /// <summary>
    /// Order List returned and validator
    /// </summary>
    [Serializable]
    [XmlRoot("OrderSummaryList")]
    [ServiceValidator(typeof(OrderListValidator))]
    public class OrderSummaryListEntity : OrderListHeaderEntity, IOrderSummaryListEntity
    {

        /// <summary>
        /// The list is created here, so OrderList never returns null, even when no order was found.
        /// </summary>
        internal OrderSummaryListEntity()
        {
            orderList = new List<OrderSummaryEntity>();
        }

        
        #region order List

        private List<OrderSummaryEntity> orderList;
        /// <summary>
        /// List of order summary found by the searching operation.
        /// </summary>
        [XmlArray("OrderSummaries")]
        [XmlArrayItem("OrderSummary", Type = typeof(OrderSummaryEntity))]
        public OrderSummaryEntity[] OrderList
        {
            // Returns a copy, so changing the array does not change the stored list.
            get { return orderList.ToArray(); }
            set
            {
                // Entries already held and not in the new array are disposed before new ones are
                // added, so do not keep using those summaries. AddRange throws on a null array.
                orderList.ClearAndDispose(value);
                orderList.AddRange(value);
            }
        }


        /// <summary>
        /// Exposes the same copied array through the interface.
        /// </summary>
        IOrderSummaryEntity[] IOrderSummaryListEntity.OrderSummaryList
        {
            get { return OrderList; }
        }
        #endregion Property

        /// <summary>
        /// Clean the dispose function.
        /// It send a Dispose to all the sub entities created.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            // Disposes every summary after the base cleanup.
            base.ExpliciteDispose();
            this.OrderList.DisposeAll();
        }

    }
    
    /// <summary>
    /// Class for search requests.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("OrderSummary")]
    [XmlInclude(typeof(OrderEntity))]
    public class OrderSummaryEntity : OrderIdEntity, IOrderSummaryEntity
    {
        /// <summary>
        /// Derives from OrderIdEntity; XmlInclude lets OrderEntity instances stand in an
        /// OrderSummary element.
        /// </summary>
        internal OrderSummaryEntity()
        {
        }


        #region Properties

        /// <summary>
        /// The ServicePropertyInfos Order values (1, 5, 6, 52 to 94) set the property sequence for
        /// the service framework.
        /// </summary>
        private DateTime? date;
        /// <summary>
        /// Order date item.
        /// </summary>
        [ServicePropertyInfos(Order=1)]
        public DateTime? Date
        {
            get { return date; }
            set { date = value; }
        }

        private double? netAmountDue;
        /// <summary>
        /// Net amount due for the order.
        /// </summary>
        [ServicePropertyInfos(Order=61)]
        public double? NetAmountDue
        {
            get { return netAmountDue; }
            set { netAmountDue = value; }
        }
        
        /// <summary>
        /// The field is named orderStatusCode, but it backs PaymentStatusCode.
        /// </summary>
        private int? orderStatusCode;
        /// <summary>
        /// Indicates the payment status code.
        /// </summary>
        [ServicePropertyInfos(Order=71)]
        public int? PaymentStatusCode
        {
            get { return orderStatusCode; }
            set { orderStatusCode = value; }
        }

        private string billingFirstName;
        /// <summary>
        /// Billing Firstname.
        /// </summary>
        [ServicePropertyInfos(Order=5)]
        public string BillingFirstName
        {
            get { return billingFirstName; }
            set { billingFirstName = value; }
        }

        private string billingLastName;
        /// <summary>
        /// Billing Lastname
        /// </summary>
        [ServicePropertyInfos(Order=6)]
        public string BillingLastName
        {
            get { return billingLastName; }
            set { billingLastName = value; }
        }

        private bool? followUp;
        /// <summary>
        /// Indicates that the order is an order further to a preliminary quotation
        /// </summary>
        [ServicePropertyInfos(Order=85)]
        public bool? FollowUp
        {
            get { return followUp; }
            set { followUp = value; }
        }


        /// <summary>
        /// For example, lines 2 x 10.00 and 1 x 5.00 give 25.00 before any discounts are taken off.
        /// </summary>
        private double? subTotalNetVATExcluded;
        /// <summary>
        /// Σ[Net price without taxes of the lines] = Σ[Gross Unit Price x Quantity] - DiscountPercentage - DiscountCash
        /// </summary>
        [ServicePropertyInfos(Order=87)]
        public double? SubTotalNetVATExcluded
        {
            get { return subTotalNetVATExcluded; }
            set { subTotalNetVATExcluded = value; }
        }

        /// <summary>
        /// For example, 25.00 gross at a 20 percent rate gives 5.00 of VAT.
        /// </summary>
        private double? subTotalVAT;
        /// <summary>
        /// Σ[Net VAT of the lines] = Σ[Gross Unit Price x Quantity x TaxRate/100]
        /// </summary>
        [ServicePropertyInfos(Order=52)]
        public double? SubTotalVAT
        {
            get { return subTotalVAT; }
            set { subTotalVAT = value; }
        }

        /// <summary>
        /// For example, a 12.00 shipping price with 2.00 of VAT gives 10.00.
        /// </summary>
        private double? shippingPriceTaxExcl;
        /// <summary>
        /// Shipping price without VAT : Price - shippingVATAmount
        /// </summary>
        [ServicePropertyInfos(Order=59)]
        public double? ShippingPriceTaxExcl
        {
            get { return shippingPriceTaxExcl; }
            set { shippingPriceTaxExcl = value; }
        }

        private double? shippingVATAmount;
        /// <summary>
        /// Shipping VAt amount.
        /// </summary>
        [ServicePropertyInfos(Order=62)]
        public double? ShippingVATAmount
        {
            get { return shippingVATAmount; }
            set { shippingVATAmount = value; }
        }





        private byte? sourceTypeID;
        /// <summary>
        /// Source type 
        /// </summary>
        [ServicePropertyInfos(Order=89)]
        public byte? SourceTypeID
        {
            // A stored 0 reads back as null, so 0 and null both mean no source type; a set 0 is
            // never returned.
            get
            {
                if ((sourceTypeID.HasValue) && sourceTypeID == 0)
                    return null;
                return this.sourceTypeID;
            }
            set { sourceTypeID = value; }
        }


        private int? progressStateID;
        /// <summary>
        /// Indicates the progress state code.
        /// </summary>
        [ServicePropertyInfos(Order=73)]
        public int? ProgressStateID
        {
            get { return progressStateID; }
            set { progressStateID = value; }
        }


        private int? campaignTrackingID;

        /// <summary>
        /// Gets or sets the campaign tracking id.
        /// </summary>
        /// <value>The campaign tracking id.</value>
        [ServicePropertyInfos(Order=90)]
        public int? CampaignTrackingID
        {
            get { return campaignTrackingID; }
            set { campaignTrackingID = value; }
        }
        
        /// <summary>
        /// Nullable: null means the shipped state is unknown, not that the order is unshipped.
        /// </summary>
        private bool? shipped;
        /// <summary>
        /// Indicate that this order concerns shipping type ordershipped.
        /// </summary>
        [ServicePropertyInfos(Order = 94)]
        public bool? Shipped
        {
            get { return shipped; }
            set { shipped = value; }
        }

        #endregion Properties
    }

    #endregion Entities

}
