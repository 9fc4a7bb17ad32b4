/*
 * Search header plus the resulting summaries, taken and returned by OrderGetSummaryList.
 */
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity ;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderSummaryListEntity

    public interface IOrderSummaryListEntity : IOrderListHeaderEntity
    {
        IOrderSummaryEntity[] OrderSummaryList { get; }
    }

    #endregion 
}
