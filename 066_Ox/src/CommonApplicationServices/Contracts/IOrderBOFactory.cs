/*
 * Creates the two builders OrderAdd needs: an IOrderBO and the IOrderItemBO lines added to it.
 */
using Ox.Sys.JalsaLio.Contracts ;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderBOFactory

    public interface IOrderBOFactory : IOxEntityFactory
    {
        IOrderBO NewOrderBO();
        IOrderItemBO NewOrderItemBO();
    }

    #endregion
}
