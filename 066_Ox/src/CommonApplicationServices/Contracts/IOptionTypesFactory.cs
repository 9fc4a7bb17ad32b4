/*
 * Factory contract, extending IOxEntityFactory, whose single method creates new IOptionTypesEntity
 * instances.
 */
using Ox.Sys.JalsaLio.Contracts ;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOptionTypesFactory

    public interface IOptionTypesFactory : IOxEntityFactory
    {
        IOptionTypesEntity NewOptionTypesEntity();
    }

    #endregion
}
