/*
 * Order service contract in which every operation takes the caller's IWSIdentity first and returns
 * an IDataResult. Reads return an entity, while writes and OrderCount return an int. Reads take an
 * IOrderIdEntity for a single order, or an IOrderListEntity or IOrderSummaryListEntity whose
 * header fields carry the search criteria. Writes take narrow request entities such as
 * IOrderProgressStateLogEntity, or the IOrderBO builder for new orders. Each method is tagged with
 * a numeric id and an OxOpType through MelneLinMethodInfos, and OrderDelete alone sets Public =
 * false.
 */
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.CommonApplicationServices.Contracts.Security;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Sys.OxSecurity;
using Ox.InternalConstants.Resources;
using Ox.Framework.Sys.Interfaces;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderApplicationService

    /// <summary>
    /// Both URL attributes use the same OrderServices name as the class info.
    /// </summary>
    [MelneLinInfos(OxServiceClassesIds.OrderServices, Name = "OrderServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), "OrderServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), "OrderServices")]
    public interface IOrderApplicationService : IApplicationService
    {
        // Modifica
        [MelneLinMethodInfos(60021, OxOpType.Edit, Name = "OrderUpdateTracking")]
        IDataResult<int> OrderUpdateTracking(IWSIdentity identity, IOrderProgressStateLogEntity orderProgressStateLogEntity);
        
        // Cancella ordine
        [MelneLinMethodInfos(60002, OxOpType.Delete, Name = "OrderDelete", Public = false)]
        IDataResult<int> OrderDelete(IWSIdentity identity, IOrderIdEntity OrderEntity);

        // Recupera l'ordine
        [MelneLinMethodInfos(60010, OxOpType.Get, Name = "OrderGet")]
        IDataResult<IOrderEntity> OrderGet(IWSIdentity identity, IOrderIdEntity OrderEntity);

        // Recupera tutti i dettagli dell'ordine
        [MelneLinMethodInfos(60020, OxOpType.Get, Name = "OrderGetDetails")]
        IDataResult<IOrderEntity> OrderGetDetails(IWSIdentity identity, IOrderIdEntity OrderEntity);

        // Recupera tutti i dettagli dell'ordine
        [MelneLinMethodInfos(60160, OxOpType.Get, Name = "OrderGetMoreDetails")]
        IDataResult<IOrderEntity> OrderGetMoreDetails(IWSIdentity identity, IOrderIdEntity OrderEntity);

        // Recupera la lista di ID ordini
        [MelneLinMethodInfos(60030, OxOpType.Get, Name = "OrderGetList")]
        IDataResult<IOrderListEntity> OrderGetList(IWSIdentity identity, IOrderListEntity orderListEntity);

        // Recupera la lista dei sommari ordini
        [MelneLinMethodInfos(60070, OxOpType.Get, Name = "OrderGetSummaryList")]
        IDataResult<IOrderSummaryListEntity> OrderGetSummaryList(IWSIdentity identity, IOrderSummaryListEntity orderSummaryListEntity);

        // Recupera la lista degli ID ordini da confermare manualmente
        [MelneLinMethodInfos(60170, OxOpType.Get, Name = "OrderGetManuallyConfirmed")]
        IDataResult<IOrderIdListEntity> OrderGetManuallyConfirmed(IWSIdentity identity, IOrderPeriodEntity periodEntity);

        // Recupera il numero di ordini secondo criteri di ricerca
        [MelneLinMethodInfos(60060, OxOpType.Get, Name = "OrderCount")]
        IDataResult<int> OrderCount(IWSIdentity identity, IOrderListEntity orderListEntity);
        
        // Aggiorna l'ordine
        [MelneLinMethodInfos(60031, OxOpType.Edit, Name = "OrderUpdateLogisticsServiceProvider")]
        IDataResult<int> OrderUpdateLogisticsServiceProvider(IWSIdentity identity, IOrderLogisticsServiceProviderEntity orderLogisticsServiceProvider);

        /// <summary>
        /// New orders are described with IOrderBO rather than IOrderEntity, so callers build it
        /// with IOrderBOFactory and add its lines through AddOrderItem before passing it here.
        /// </summary>
        [MelneLinMethodInfos(60051, OxOpType.Add, Name = "OrderAdd")]
        IDataResult<int> OrderAdd(IWSIdentity identity, IOrderBO order);

        /// <summary>
        /// Needs only the order id; no payment data travels with the request.
        /// </summary>
        [MelneLinMethodInfos(60061, OxOpType.Edit, Name = "OrderRequestPayment")]
        IDataResult<int> OrderRequestPayment(IWSIdentity identity, IOrderIdEntity orderIdEntity);

        /// <summary>
        /// Unlike the other edit methods, this takes a whole IOrderEntity rather than a narrow
        /// request entity.
        /// </summary>
        [MelneLinMethodInfos(60071, OxOpType.Edit, Name = "OrderUpdateTransportInfo")]
        IDataResult<int> OrderUpdateTransportInfo(IWSIdentity identity, IOrderEntity orderEntity);
    }

    #endregion
}
