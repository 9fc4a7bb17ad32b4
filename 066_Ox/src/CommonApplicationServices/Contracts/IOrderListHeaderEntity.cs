/*
 * Search criteria shared by the order list and summary list entities: optional start and end date
 * pairs, status codes, and processed, invoiced and shipped flags.
 */
using System;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderListHeaderEntity

    public interface IOrderListHeaderEntity: Ox.Sys.JalsaLio.Entity.IEntity
    {
        DateTime? LogisticDateEnd { get; set; }
        DateTime? LogisticDateStart { get; set; }
        DateTime? OrderDateEnd { get; set; }
        DateTime? OrderDateStart { get; set; }
        /// <summary>
        /// SetOrderDesc is a plain bool, so unlike the nullable criteria it always has a value.
        /// </summary>
        bool SetOrderDesc { get; set; }
        int? OrderStatus { get; set; }
        int? PaymentStatusCode { get; set; }
        DateTime? PaymentStatusDateEnd { get; set; }
        DateTime? PaymentStatusDateStart { get; set; }

        DateTime? InvoiceDateStart { get; set; }
        DateTime? InvoiceDateEnd { get; set; }

        bool? OrdersProcessed { get; set; }
        bool? OrdersInvoiced { get; set; }
        bool? OrdersShipped { get; set; }
    }

    #endregion 
}
