/*
 * Shared header of both quotation list types. It holds an optional start and end date and a
 * non-nullable flag for descending order.
 */
using System;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IQuotationListHeaderEntity : IEntity
    {
        Nullable<DateTime> EndDate { get; set; }
        Nullable<DateTime> StartDate { get; set; }
        bool SetOrderDesc { get; set; }        
        
    }
}
