/*
 * Progress state definition built on its id entity. It holds a code, a color string, and Name and
 * Comment texts in six suffixed variants: DE, EN, ES, FR, IT and NL.
 */
using Ox.Sys.JalsaLio.Entity;
using System;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProgressStateEntity
    /// </summary>
    public interface IProgressStateEntity : IProgressStateIdEntity, IValnetiaEntity
    {
        string Code { get; set; }
        string CommentDE { get; set; }
        string CommentEN { get; set; }
        string CommentES { get; set; }
        string CommentFR { get; set; }
        string CommentIT { get; set; }
        string CommentNL { get; set; }
        /// <summary>
        /// CreateInvoice, Publish, SendMail and UpdateOrders are Nullable&lt;bool&gt;, so each may
        /// be unset as well as true or false.
        /// </summary>
        Nullable<bool> CreateInvoice { get; set; }
        string NameDE { get; set; }
        string NameEN { get; set; }
        string NameES { get; set; }
        string NameFR { get; set; }
        string NameIT { get; set; }
        string NameNL { get; set; }
        Nullable<bool> Publish { get; set; }
        Nullable<bool> SendMail { get; set; }
        Nullable<bool> UpdateOrders { get; set; }
        string Color { get; set; }
    }
}
