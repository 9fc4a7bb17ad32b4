/*
 * List of full shipping type entities, returned by ShippingTypeGetList.
 */
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IShippingTypeListEntity : IEntity
    {
        IShippingTypeEntity[] ShippingTypeList { get; }
    }
}
