/*
 * Defines the members COM clients see on a traded-invoice record; the implementing class exposes
 * nothing beyond it.
 */
using System;
using System.Runtime.InteropServices;

namespace VELBEBEX
{
    /// <summary>
    /// Being dual, the interface serves both late-bound name lookup and early-bound vtable calls.
    /// Vtable slots follow member order, so new members go at the end to keep compiled clients
    /// working.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
   
    public interface _TradedInvoicesResponse
    {
        string result_id { get; set; }
        string result_amount { get; set; }
        string result_platformFees { get; set; }
        string result_downPaymentAmount { get; set; }
        string result_downPaymentPercentage { get; set; }
        string result_estimatedBalance { get; set; }
        string result_documentNumber { get; set; }
        string result_documentDate { get; set; }
        string result_dueDate { get; set; }
        /// <summary>
        /// Crosses COM as a 16-bit integer.
        /// </summary>
        short result_remainingDays { get; set; }
        string result_status { get; set; }
        bool result_closed { get; set; }
        string result_supplier_name { get; set; }
        string result_supplier_albenixId { get; set; }
        string result_supplier_taxId { get; set; }
        string result_supplier_taxRegion { get; set; }
        string result_supplier_vatNumber { get; set; }
        string result_supplier_walletId { get; set; }
        string result_customer_name { get; set; }
        string result_customer_albenixId { get; set; }
        string result_customer_taxId { get; set; }
        string result_customer_taxRegion { get; set; }
        string result_customer_vatNumber { get; set; }
        string result_customer_walletId { get; set; }
        string result_eventHistory_name { get; set; }
        /// <summary>
        /// A DateTime is passed to COM as an automation DATE value.
        /// </summary>
        DateTime result_eventHistory_date { get; set; }
        string result_eventHistory_amount { get; set; }
        string result_eventHistory_walletTransactionId { get; set; }

    }
}
