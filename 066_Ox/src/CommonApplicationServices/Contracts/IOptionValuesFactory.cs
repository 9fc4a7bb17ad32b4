/*
 * Factory contract, extending IOxEntityFactory, with one method that creates new
 * IOptionValuesEntity instances.
 */
using Ox.Sys.JalsaLio.Contracts ;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOptionValuesFactory

    public interface IOptionValuesFactory : IOxEntityFactory
    {
        IOptionValuesEntity NewOptionValuesEntity();
    }

    #endregion
}
