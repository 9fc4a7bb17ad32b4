using System;

using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio;
using Ox.Sys.ObjectExtensions;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    #region Entities

    /// <summary>
    /// OrderList Header structure.<br/>
    /// It defines parameters so as to order the resulting orders. 
    /// </summary>
    [Serializable]
    [XmlRoot("OrderList")]
    public class OrderListHeaderEntity : BaseEntity, IOrderListHeaderEntity
    {

        /// <summary>
        /// Every filter starts null, so by default no criterion restricts the search.
        /// </summary>
        internal OrderListHeaderEntity()
        {
        }

        #region Properties

        /// <summary>
        /// Each date range is a pair of separate start and end values; either end may be left null,
        /// and nothing here checks that start comes before end.
        /// </summary>
        private DateTime? startOrderDate;
        /// <summary>
        /// Date of start for search.
        /// </summary>
        public DateTime? OrderDateStart
        {
            get { return startOrderDate; }
            set { startOrderDate = value; }
        }

        private DateTime? endOrderDate;
        /// <summary>
        /// Date of end for search.
        /// </summary>
        public DateTime? OrderDateEnd
        {
            get { return endOrderDate; }
            set { endOrderDate = value; }
        }

        /// <summary>
        /// Not nullable: results are sorted by order date ascending unless this is set to true.
        /// </summary>
        private bool setOrderDesc = false;
        /// <summary>
        /// Define the order for searching the items (true--descendant order by orderDate. false-> ascendant order by orderDate).
        /// </summary>
        public bool SetOrderDesc
        {
            get { return setOrderDesc; }
            set { setOrderDesc = value; }
        }

        private DateTime? startPaymentStatusDate;
        /// <summary>
        /// Date of payment status for search range (start date)
        /// </summary>
        public DateTime? PaymentStatusDateStart
        {
            get { return startPaymentStatusDate; }
            set { startPaymentStatusDate = value; }
        }

        private DateTime? endPaymentStatusDate;
        /// <summary>
        /// Date of payment status for search range (end date)
        /// </summary>
        public DateTime? PaymentStatusDateEnd
        {
            get { return endPaymentStatusDate; }
            set { endPaymentStatusDate = value; }
        }

        private DateTime? startLogisticDate;
        /// <summary>
        /// Date of logistic status for search range (start date)
        /// </summary>
        public DateTime? LogisticDateStart
        {
            get { return startLogisticDate; }
            set { startLogisticDate = value; }
        }

        private DateTime? endLogisticDate;
        /// <summary>
        /// Date of logistic status for search range (end date)
        /// </summary>
        public DateTime? LogisticDateEnd
        {
            get { return endLogisticDate; }
            set { endLogisticDate = value; }
        }

        /// <summary>
        /// Payment status and order status are separate filters, and both may be set together.
        /// </summary>
        private int? paymentStatusCode;
        /// <summary>
        /// Payment status for search
        /// </summary>
        public int? PaymentStatusCode
        {
            get { return paymentStatusCode; }
            set { paymentStatusCode = value; }
        }
        
        private int? orderStatus;
        /// <summary>
        /// Status code for search
        /// </summary>
        public int? OrderStatus
        {
            get { return orderStatus; }
            set { orderStatus = value; }
        }
        
        /// <summary>
        /// The three bool? filters have three states: null ignores the criterion, while true or
        /// false asks for orders with or without that state.
        /// </summary>
        private bool? ordersProcessed;
        /// <summary>
        /// Processed orders filter
        /// </summary>
        public bool? OrdersProcessed
        {
            get { return ordersProcessed; }
            set { ordersProcessed = value; }
        }

       
        private bool? ordersInvoiced;
        /// <summary>
        /// Invoiced orders filter
        /// </summary>
        public bool? OrdersInvoiced
        {
            get { return ordersInvoiced; }
            set { ordersInvoiced = value; }
        }

        /// <summary>
        /// One flag covers every shipping type, so the types cannot be filtered one by one.
        /// </summary>
        private bool? ordersShipped;
        /// <summary>
        /// Shipped orders filter.<br/>
        /// Merge all shipping types (tracked, shipped by fax, time shipped and...).
        /// </summary>
        public bool? OrdersShipped
        {
            get { return ordersShipped; }
            set { ordersShipped = value; }
        }
      
        private DateTime? startInvoiceDate;
        /// <summary>
        /// Invoice first date for search
        /// </summary>
        public DateTime? InvoiceDateStart
        {
            get { return startInvoiceDate; }
            set { startInvoiceDate = value; }
        }

        private DateTime? endInvoiceDate;
        /// <summary>
        /// Invoice last date for search
        /// </summary>
        public DateTime? InvoiceDateEnd
        {
            get { return endInvoiceDate; }
            set { endInvoiceDate = value; }
        }

        #endregion Properties

    }
    #endregion Entities

}
