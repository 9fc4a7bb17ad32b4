/*
 * A quotation list: the header's date range and order flag, plus the quotations as id entities
 * only.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IQuotationListEntity : IQuotationListHeaderEntity
    {
        IQuotationIdEntity[] QuotationList { get; }
        
    }
}
