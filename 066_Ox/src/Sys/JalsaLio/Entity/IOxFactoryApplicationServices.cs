/*
 * Declares a factory that creates application service instances, either from a generic type
 * argument or from a runtime Type.
 */
using System;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Gestionnaire des servicesweb
    /// </summary>
    public interface IOxFactoryApplicationServices : IOxFactory
    {
        T NewServices<T>() where T : IApplicationService;

        IApplicationService NewServices(Type type);

    }

}
