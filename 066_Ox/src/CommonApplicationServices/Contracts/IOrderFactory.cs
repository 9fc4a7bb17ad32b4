/*
 * Factory for the entities the order service exchanges: single orders and their ids, detail lines,
 * bundled items, tax details, list and summary containers, progress log entries and date periods.
 * Progress log entries can also be created through IOrderProgressStateLogFactory.
 */
using Ox.Sys.JalsaLio.Contracts ;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderFactory

    public interface IOrderFactory : IOxEntityFactory
    {
        IOrderEntity NewOrderEntity();
        IOrderIdEntity NewOrderIdEntity();
        IOrderDetailEntity NewOrderDetailEntity();
        IOrderDetailBundledItemEntity NewOrderDetailBundledItemEntity();
        IOrderListEntity NewOrderListEntity();
        IOrderIdListEntity NewOrderIdListEntity();
        IOrderSummaryEntity NewOrderSummaryEntity();
        IOrderSummaryListEntity NewOrderSummaryListEntity();
        IOrderTaxDetailEntity NewOrderTaxDetailEntity();
        IOrderProgressStateLogEntity NewOrderProgressStateLogEntity();
        IOrderPeriodEntity NewOrderPeriodEntity();
    }

    #endregion
}
