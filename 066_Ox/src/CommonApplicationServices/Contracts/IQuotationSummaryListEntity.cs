/*
 * Like the quotation list, but each entry is a summary rather than a bare id.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IQuotationSummaryListEntity : IQuotationListHeaderEntity
    {        
        IQuotationSummaryEntity[] QuotationSummaryList { get; }
    }
}
