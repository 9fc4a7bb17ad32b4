/*
 * Links two products, each referenced only by its id entity: Item and RelatedItem.
 */
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IRelatedProductEntity : IValnetiaEntity
    {
        IProductIdEntity RelatedItem { get; set; }
        IProductIdEntity Item { get; set; }       
    }
}
