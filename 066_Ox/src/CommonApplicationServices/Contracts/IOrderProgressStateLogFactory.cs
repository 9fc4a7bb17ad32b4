/*
 * Creates IOrderProgressStateLogEntity instances, as IOrderFactory also can; this factory does not
 * extend IOxEntityFactory.
 */
namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderProgressStateLogFactory

    public interface IOrderProgressStateLogFactory
    {
        IOrderProgressStateLogEntity NewOrderProgressStateLogEntity();
    }

    #endregion
}
