/*
 * Its method is named NewOrderProgressStateLogListEntity but returns an
 * IOrderProgressStateLogsEntity.
 */
namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderProgressStateLogsFactory

    public interface IOrderProgressStateLogsFactory
    {
        IOrderProgressStateLogsEntity NewOrderProgressStateLogListEntity();
    }

    #endregion
}
