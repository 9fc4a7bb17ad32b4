/*
 * Creates IProductRemoteURLEntity instances for the remote URL service.
 */
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IProductRemoteURLFactory : IOxEntityFactory
    {
        IProductRemoteURLEntity NewProductRemoteURLEntity();
    }
}
