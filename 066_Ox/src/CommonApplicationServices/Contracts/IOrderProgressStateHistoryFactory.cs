/*
 * Creates IOrderProgressStateHistoryEntity instances; this factory does not extend
 * IOxEntityFactory.
 */
namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderProgressStateHistoryFactory

    public interface IOrderProgressStateHistoryFactory
    {
        IOrderProgressStateHistoryEntity NewOrderProgressStateHistoryEntity();
    }

    #endregion

}
