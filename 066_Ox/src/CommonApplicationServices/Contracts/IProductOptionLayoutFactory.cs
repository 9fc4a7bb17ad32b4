/*
 * Creates IProductOptionLayoutEntity instances for the option layout service.
 */
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IProductOptionLayoutFactory : IOxEntityFactory
    {
        IProductOptionLayoutEntity NewProductOptionLayoutEntity();
    }
}
