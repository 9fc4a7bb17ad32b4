/*
 * Creates IProductWebBlockEntity instances for the web block service.
 */
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IProductWebBlockFactory : IOxEntityFactory
    {
        IProductWebBlockEntity NewProductWebBlockEntity();
    }
}
