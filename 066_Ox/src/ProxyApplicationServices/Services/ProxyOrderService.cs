// Written from the callers in this part (the original file is missing): the proxy of IOrderApplicationService.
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
    [OxRegistryApplicationService(typeof(IOrderApplicationService))]
    sealed class ProxyOrderService : BaseProxyApplicationService, IOrderApplicationService
    {
        public IDataResult<int> OrderUpdateTracking(IWSIdentity identity, IOrderProgressStateLogEntity orderProgressStateLogEntity)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IOrderProgressStateLogEntity>(this, "OrderUpdateTracking", identity, orderProgressStateLogEntity);
        }

        public IDataResult<int> OrderDelete(IWSIdentity identity, IOrderIdEntity OrderEntity)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IOrderIdEntity>(this, "OrderDelete", identity, OrderEntity);
        }

        public IDataResult<IOrderEntity> OrderGet(IWSIdentity identity, IOrderIdEntity OrderEntity)
        {
            return DataResultService<OrderEntity>.CopyAndCast<OrderEntity, IOrderEntity>(InnerURLServices.CallWebMethodService<DataResultService<OrderEntity>, IOrderIdEntity>(this, "OrderGet", identity, OrderEntity));
        }

        public IDataResult<IOrderEntity> OrderGetDetails(IWSIdentity identity, IOrderIdEntity OrderEntity)
        {
            return DataResultService<OrderEntity>.CopyAndCast<OrderEntity, IOrderEntity>(InnerURLServices.CallWebMethodService<DataResultService<OrderEntity>, IOrderIdEntity>(this, "OrderGetDetails", identity, OrderEntity));
        }

        public IDataResult<IOrderEntity> OrderGetMoreDetails(IWSIdentity identity, IOrderIdEntity OrderEntity)
        {
            return DataResultService<OrderEntity>.CopyAndCast<OrderEntity, IOrderEntity>(InnerURLServices.CallWebMethodService<DataResultService<OrderEntity>, IOrderIdEntity>(this, "OrderGetMoreDetails", identity, OrderEntity));
        }

        public IDataResult<IOrderListEntity> OrderGetList(IWSIdentity identity, IOrderListEntity orderListEntity)
        {
            return DataResultService<OrderListEntity>.CopyAndCast<OrderListEntity, IOrderListEntity>(InnerURLServices.CallWebMethodService<DataResultService<OrderListEntity>, IOrderListEntity>(this, "OrderGetList", identity, orderListEntity));
        }

        public IDataResult<IOrderSummaryListEntity> OrderGetSummaryList(IWSIdentity identity, IOrderSummaryListEntity orderSummaryListEntity)
        {
            return DataResultService<OrderSummaryListEntity>.CopyAndCast<OrderSummaryListEntity, IOrderSummaryListEntity>(InnerURLServices.CallWebMethodService<DataResultService<OrderSummaryListEntity>, IOrderSummaryListEntity>(this, "OrderGetSummaryList", identity, orderSummaryListEntity));
        }

        public IDataResult<IOrderIdListEntity> OrderGetManuallyConfirmed(IWSIdentity identity, IOrderPeriodEntity periodEntity)
        {
            return DataResultService<OrderIdListEntity>.CopyAndCast<OrderIdListEntity, IOrderIdListEntity>(InnerURLServices.CallWebMethodService<DataResultService<OrderIdListEntity>, IOrderPeriodEntity>(this, "OrderGetManuallyConfirmed", identity, periodEntity));
        }

        public IDataResult<int> OrderCount(IWSIdentity identity, IOrderListEntity orderListEntity)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IOrderListEntity>(this, "OrderCount", identity, orderListEntity);
        }

        public IDataResult<int> OrderUpdateLogisticsServiceProvider(IWSIdentity identity, IOrderLogisticsServiceProviderEntity orderLogisticsServiceProvider)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IOrderLogisticsServiceProviderEntity>(this, "OrderUpdateLogisticsServiceProvider", identity, orderLogisticsServiceProvider);
        }

        public IDataResult<int> OrderAdd(IWSIdentity identity, IOrderBO order)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IOrderBO>(this, "OrderAdd", identity, order);
        }

        public IDataResult<int> OrderRequestPayment(IWSIdentity identity, IOrderIdEntity orderIdEntity)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IOrderIdEntity>(this, "OrderRequestPayment", identity, orderIdEntity);
        }

        public IDataResult<int> OrderUpdateTransportInfo(IWSIdentity identity, IOrderEntity orderEntity)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IOrderEntity>(this, "OrderUpdateTransportInfo", identity, orderEntity);
        }
    }
}
