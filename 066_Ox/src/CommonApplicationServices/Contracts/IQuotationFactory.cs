/*
 * Declares one creation method for each of the eight quotation entity types, on top of
 * IOxEntityFactory. Callers get new quotation, detail, bundled item, tax, id, list and summary
 * instances here.
 */
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IQuotationFactory : IOxEntityFactory
    {
        IQuotationIdEntity NewQuotationIdEntity();
        IQuotationTaxDetailEntity NewQuotationTaxDetailEntity();
        IQuotationDetailEntity NewQuotationDetailEntity();
        IQuotationEntity NewQuotationEntity();
        IQuotationListEntity NewQuotationListEntity();
        IQuotationSummaryEntity NewQuotationSummaryEntity();
        IQuotationSummaryListEntity NewQuotationSummaryListEntity();
        IQuotationDetailBundledItemEntity NewQuotationDetailBundledItemEntity();
    }
}
