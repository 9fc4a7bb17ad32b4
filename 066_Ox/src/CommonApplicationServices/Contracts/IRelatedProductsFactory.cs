/*
 * Creates related product entities. Unlike the quotation factory, it does not extend
 * IOxEntityFactory.
 */
namespace Ox.CommonApplicationServices.Contracts
{
    public interface IRelatedProductsFactory
    {
        IRelatedProductEntity NewRelatedProductEntity();
    }
}
