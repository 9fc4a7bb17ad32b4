using Fennorix.Sys.JalsaLio.Entity;

namespace Fennorix.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Wraps the shipping types returned by ShippingTypeGetList.
    /// </summary>
    public interface IShippingTypeListEntity : IEntity
    {
        IShippingTypeEntity[] ShippingTypeList { get; }
    }
}
