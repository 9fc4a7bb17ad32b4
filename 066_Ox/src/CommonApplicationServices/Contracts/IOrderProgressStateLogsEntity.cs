/*
 * Holds progress-state history entries as a getter-only array of IOrderProgressStateHistoryEntity.
 */
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderProgressStateLogsEntity

    public interface IOrderProgressStateLogsEntity : IEntity
    {
        IOrderProgressStateHistoryEntity[] OrderProgressStateHistoryList { get; }
    }

    #endregion 
}
