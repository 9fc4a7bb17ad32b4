/*
 * Request for OrderUpdateTracking describing a progress-state change on an order. It can carry a
 * comment, an attachment, invoice data, flags for publishing and email, and ReplaceField1 to
 * ReplaceField5.
 */
using System;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.OxIO;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderProgressStateLogEntity

    public interface IOrderProgressStateLogEntity : IValnetiaEntity
    {
        int OrderID { get; set; }
        DateTime Date { get; set; }
        /// <summary>
        /// The state can be given either as ProgressStateID or as ProgressStateMnemonicName; the id
        /// is nullable.
        /// </summary>
        int? ProgressStateID { get; set; }
        string ProgressStateMnemonicName { get; set; }
        string Comment { get; set; }
        bool Publish { get; set; }
        bool SendEmail { get; set; }
        bool UpdateOrderProgressState { get; set; }
        string AttachmentFileName { get; set; }
        /// <summary>
        /// Attachment and Invoice are binary streams whose names are carried by AttachmentFileName
        /// and InvoiceFileName.
        /// </summary>
        IBinStreamObject Attachment { get; set; }
        string InvoiceID { get; set; }
        string InvoiceFileName { get; set; }
        IBinStreamObject Invoice { get; set; }
        DateTime? InvoiceDate { get; set; }
        IReplaceFieldEntity ReplaceField1 { get; set; }
        IReplaceFieldEntity ReplaceField2 { get; set; }
        IReplaceFieldEntity ReplaceField3 { get; set; }
        IReplaceFieldEntity ReplaceField4 { get; set; }
        IReplaceFieldEntity ReplaceField5 { get; set; }
        bool? CreateInvoice { get; set; }
    }

    #endregion
}
