// Written from the callers in this part (the original file is missing): the proxy of IQuotationApplicationService.
// Each operation posts its entity to the web method of the same name (InnerURLServices) and reads
// the answer into the entity classes of the contract.
using System;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.ProxyApplicationServices.Configuration;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.OxSecurity;

namespace Ox.ProxyApplicationServices.Services
{
    [OxRegistryApplicationService(typeof(IQuotationApplicationService))]
    sealed class ProxyQuotationService : BaseProxyApplicationService, IQuotationApplicationService
    {
        public IDataResult<Int32> QuotationCount(IWSIdentity identity, IQuotationListEntity quotationListEntity)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<Int32>, IQuotationListEntity>(this, "QuotationCount", identity, quotationListEntity);
        }

        public IDataResult<Int32> QuotationDelete(IWSIdentity identity, IQuotationIdEntity QuotationEntity)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<Int32>, IQuotationIdEntity>(this, "QuotationDelete", identity, QuotationEntity);
        }

        public IDataResult<IQuotationEntity> QuotationGet(IWSIdentity identity, IQuotationIdEntity QuotationEntity)
        {
            return DataResultService<QuotationEntity>.CopyAndCast<QuotationEntity, IQuotationEntity>(InnerURLServices.CallWebMethodService<DataResultService<QuotationEntity>, IQuotationIdEntity>(this, "QuotationGet", identity, QuotationEntity));
        }

        public IDataResult<IQuotationEntity> QuotationGetDetails(IWSIdentity identity, IQuotationIdEntity QuotationEntity)
        {
            return DataResultService<QuotationEntity>.CopyAndCast<QuotationEntity, IQuotationEntity>(InnerURLServices.CallWebMethodService<DataResultService<QuotationEntity>, IQuotationIdEntity>(this, "QuotationGetDetails", identity, QuotationEntity));
        }

        public IDataResult<IQuotationListEntity> QuotationGetList(IWSIdentity identity, IQuotationListEntity quotationListHeaderEntity)
        {
            return DataResultService<QuotationListEntity>.CopyAndCast<QuotationListEntity, IQuotationListEntity>(InnerURLServices.CallWebMethodService<DataResultService<QuotationListEntity>, IQuotationListEntity>(this, "QuotationGetList", identity, quotationListHeaderEntity));
        }

        public IDataResult<IQuotationEntity> QuotationGetMoreDetails(IWSIdentity identity, IQuotationIdEntity QuotationEntity)
        {
            return DataResultService<QuotationEntity>.CopyAndCast<QuotationEntity, IQuotationEntity>(InnerURLServices.CallWebMethodService<DataResultService<QuotationEntity>, IQuotationIdEntity>(this, "QuotationGetMoreDetails", identity, QuotationEntity));
        }

        public IDataResult<IQuotationSummaryListEntity> QuotationGetSummaryList(IWSIdentity identity, IQuotationSummaryListEntity QuotationListSummaryEntity)
        {
            return DataResultService<QuotationSummaryListEntity>.CopyAndCast<QuotationSummaryListEntity, IQuotationSummaryListEntity>(InnerURLServices.CallWebMethodService<DataResultService<QuotationSummaryListEntity>, IQuotationSummaryListEntity>(this, "QuotationGetSummaryList", identity, QuotationListSummaryEntity));
        }
    }
}
