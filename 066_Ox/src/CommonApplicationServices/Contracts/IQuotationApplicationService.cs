/*
 * Web-service contract for quotations, exposed as QuotationServices. It offers a count, a delete,
 * three single-quotation reads, a list and a summary list. Every operation takes the caller's
 * identity first and returns its result inside IDataResult.
 */
using System;
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(27, Name = "QuotationServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "QuotationServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "QuotationServices")]
    public interface IQuotationApplicationService : IApplicationService
    {
        /// <summary>
        /// Count and GetList both take an IQuotationListEntity, so one entity instance can serve
        /// both calls.
        /// </summary>
        [MelneLinMethodInfos(61050, 0, Name = "QuotationCount")]
        IDataResult<Int32> QuotationCount(IWSIdentity identity, IQuotationListEntity quotationListEntity);

        [MelneLinMethodInfos(61002, 3, Name = "QuotationDelete")]
        IDataResult<Int32> QuotationDelete(IWSIdentity identity, IQuotationIdEntity QuotationEntity);

        /// <summary>
        /// Get, GetDetails and GetMoreDetails share the same input and result types, so callers can
        /// switch between them without changing arguments.
        /// </summary>
        [MelneLinMethodInfos(61010, 0, Name = "QuotationGet")]
        IDataResult<IQuotationEntity> QuotationGet(IWSIdentity identity, IQuotationIdEntity QuotationEntity);

        [MelneLinMethodInfos(61020, 0, Name = "QuotationGetDetails")]
        IDataResult<IQuotationEntity> QuotationGetDetails(IWSIdentity identity, IQuotationIdEntity QuotationEntity);

        [MelneLinMethodInfos(61040, 0, Name = "QuotationGetList")]
        IDataResult<IQuotationListEntity> QuotationGetList(IWSIdentity identity, IQuotationListEntity quotationListHeaderEntity);

        [MelneLinMethodInfos(61030, 0, Name = "QuotationGetMoreDetails")]
        IDataResult<IQuotationEntity> QuotationGetMoreDetails(IWSIdentity identity, IQuotationIdEntity QuotationEntity);

        /// <summary>
        /// The summary list uses IQuotationSummaryListEntity for both input and output.
        /// </summary>
        [MelneLinMethodInfos(61060, 0, Name = "QuotationGetSummaryList")]
        IDataResult<IQuotationSummaryListEntity> QuotationGetSummaryList(IWSIdentity identity, IQuotationSummaryListEntity QuotationListSummaryEntity);
    }
}
