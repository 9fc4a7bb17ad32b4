/*
 * Creates IOrderLogisticsServiceProviderEntity instances; this factory does not extend
 * IOxEntityFactory.
 */
namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderLogisticsServiceProviderFactory

    public interface IOrderLogisticsServiceProviderFactory
    {
        IOrderLogisticsServiceProviderEntity NewOrderLogisticsServiceProviderEntity();
    }

    #endregion

}
