/*
 * Creates shipping type and shipping type list entities, without extending IOxEntityFactory.
 */
namespace Ox.CommonApplicationServices.Contracts
{
    public interface IShippingTypeFactory
    {
        IShippingTypeEntity NewShippingTypeEntity();
        IShippingTypeListEntity NewShippingTypeListEntity();
    }
}
