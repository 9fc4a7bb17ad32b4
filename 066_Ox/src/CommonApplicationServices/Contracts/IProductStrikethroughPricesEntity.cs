/*
 * Product id plus strikethrough prices in five slots: the unsuffixed one and 1 to 4.
 * IProductEntity declares ten, so its slots 5 to 9 have no counterpart here.
 */
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductStrikethroughPricesEntity
    /// </summary>
    public interface IProductStrikethroughPricesEntity : IProductIdEntity, IEntity
    {
        IPriceVATModeEntity StrikethroughPrice { get; set; }
        IPriceVATModeEntity StrikethroughPrice1 { get; set; }
        IPriceVATModeEntity StrikethroughPrice2 { get; set; }
        IPriceVATModeEntity StrikethroughPrice3 { get; set; }
        IPriceVATModeEntity StrikethroughPrice4 { get; set; }
    }
}
